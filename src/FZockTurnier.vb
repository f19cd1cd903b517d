Partial Class FZockTurnier
	Inherits System.Windows.Forms.Form

	' Skins balance of the open day: Stechen.ErstelleRangdatZ rebuilds the table Zocker from
	' Spiel.dat (points and ranks of the first nine, the second nine and the round). The mark
	' "Zocker" is RangZ_1 > 0, the players who take part; ErstelleRangdatZ keeps it over a
	' rebuild, and OK stores it.

	Private Sub FZockTurnier_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		' VisibleChanged also fires when the form is hidden, so captions and data are reloaded
		' only when it becomes visible, and each time it is shown.
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2127")
		Command1.Text = res("158")
		Command2.Text = res("2042")
		LadeBilanz()
	End Sub

	Private Sub LadeBilanz()
		Dim MyStechen As New Stechen
		Dim SpNr As Short
		' The Zocker rows for this file must be rebuilt before the query below reads them; the
		' instance is not needed afterwards.
		MyStechen.ErstelleRangdatZ(File)
		MyStechen = Nothing
		With Grid1
			.Rows.Clear()
			.Columns.Clear()
			' Added first, the check box column becomes column 0; setting ColumnCount to 9 then
			' fills columns 1 to 8 with text columns.
			.Columns.Add(New DataGridViewCheckBoxColumn)
			.ColumnCount = 9
			.Columns(0).HeaderText = res("2128")
			.Columns(0).Width = 50
			.Columns(1).HeaderText = res("1132")
			.Columns(1).Visible = False
			.Columns(2).HeaderText = res("386")
			.Columns(2).Width = 160
			.Columns(3).HeaderText = "1. " & res("215")
			.Columns(4).HeaderText = res("566")
			.Columns(5).HeaderText = "2. " & res("215")
			.Columns(6).HeaderText = res("566")
			.Columns(7).HeaderText = "18 " & res("548")
			.Columns(8).HeaderText = res("566")
			' Only column 0 stays editable; columns 3 to 8 get width 50.
			For i As Short = 1 To 8
				.Columns(i).ReadOnly = True
				If i > 2 Then .Columns(i).Width = 50
			Next i
		End With
		command.Parameters.Clear()
		command.CommandText = "Select * From Zocker where FileNr = ? and TurnierNr = ? order by Rang_18, SpNr"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			' A row is marked when RangZ_1 is above 0; the name cell starts empty and is filled
			' after the reader closes.
			Grid1.Rows.Add(New Object() {Zahl(dataReader.Item("RangZ_1")) > 0, dataReader.Item("SpNr"), "", dataReader.Item("Neun_1"), dataReader.Item("Rang_1"), _
				dataReader.Item("Neun_2"), dataReader.Item("Rang_2"), dataReader.Item("Neun_18"), dataReader.Item("Rang_18")})
		Loop
		dataReader.Close()
		command.Parameters.Clear()
		For Each Reihe As DataGridViewRow In Grid1.Rows
			SpNr = Zahl(Reihe.Cells(1).Value)
			Reihe.Cells(2).Value = SpielerName(SpNr)
		Next
		ZeigeAnzahl()
	End Sub

	Private Sub ZeigeAnzahl()
		Dim Anzahl As Short
		For Each Reihe As DataGridViewRow In Grid1.Rows
			' An empty or unset cell gives False, so it is not counted.
			If CBool(Reihe.Cells(0).Value) Then Anzahl += 1
		Next
		Label1.Text = res("2128") & ": " & Anzahl & " / " & Grid1.Rows.Count
	End Sub

	Private Sub Grid1_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.CurrentCellDirtyStateChanged
		' Committing at once makes a check box click count right away instead of only when the
		' cell is left.
		If Grid1.IsCurrentCellDirty Then Grid1.CommitEdit(DataGridViewDataErrorContexts.Commit)
		ZeigeAnzahl()
	End Sub

	Private Function Zahl(ByVal Wert As Object) As Short
		' Null and DBNull give 0; Val reads digits up to the first other character, so "12a" gives
		' 12.
		If Wert Is Nothing OrElse System.DBNull.Value.Equals(Wert) Then Return 0
		Return CShort(Val(CStr(Wert)))
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		' Ends a pending edit so the last click is saved too.
		Grid1.EndEdit()
		For Each Reihe As DataGridViewRow In Grid1.Rows
			command.Parameters.Clear()
			command.CommandText = "UPDATE Zocker SET RangZ_1 = ? where FileNr = ? and TurnierNr = ? and SpNr = ?"
			' Every row is written, so unmarked players are reset to 0.
			command.Parameters.AddWithValue("@RangZ_1", IIf(CBool(Reihe.Cells(0).Value), 1, 0))
			command.Parameters.AddWithValue("@FileNr", Val(File))
			command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
			command.Parameters.AddWithValue("@SpNr", Zahl(Reihe.Cells(1).Value))
			command.ExecuteNonQuery()
		Next
		command.Parameters.Clear()
		' Setting DialogResult closes the form when it is shown modally.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
