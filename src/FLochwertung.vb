' Loads the match-play points of the open file into three spinners and saves them back on OK. When
' shown, the spinners get the defaults first, and a stored row for File replaces them. Punkte
' joins each stored pair into one decimal. OK replaces the row instead of adding one. The shared
' command and dataReader are used, with parameters cleared before and after each statement.
Partial Class FLochwertung
	Inherits System.Windows.Forms.Form

	' Points for a won, halved and lost match of the file's match play (table Lochspielwertung,
	' one row per FileNr). Each value is kept as whole points (_T1) and tenths (_T2): the
	' default row 1/0, 0/0, 0/5 (FTag.Command1.vb) means 1, 0 and 0.5 points.

	Private Sub FLochwertung_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2058")
		Label1.Text = res("2059")
		Label2.Text = res("2060")
		Label3.Text = res("2061")
		Command1.Text = res("158")
		Command2.Text = res("1")
		SpinSieg.Value = 1
		SpinNiederlage.Value = 0
		SpinAllsquare.Value = 0.5D
		command.Parameters.Clear()
		command.CommandText = "SELECT * FROM Lochspielwertung WHERE FileNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		dataReader = command.ExecuteReader()
		' Without a row for this file the defaults set above stay.
		If dataReader.Read() Then
			SpinSieg.Value = Punkte(dataReader.Item("Sieg_T1"), dataReader.Item("Sieg_T2"))
			SpinNiederlage.Value = Punkte(dataReader.Item("Niederlage_T1"), dataReader.Item("Niederlage_T2"))
			SpinAllsquare.Value = Punkte(dataReader.Item("Allsquare_T1"), dataReader.Item("Allsquare_T2"))
		End If
		dataReader.Close()
		command.Parameters.Clear()
	End Sub

	Private Function Punkte(ByVal T1 As Object, ByVal T2 As Object) As Decimal
		' Whole points plus tenths: T1 = 2 and T2 = 5 give 2 + 5 / 10 = 2.5.
		Dim Wert As Decimal = CDec(Val(T1 & "")) + CDec(Val(T2 & "")) / 10
		' A NumericUpDown throws on a value above its Maximum, so stored values are capped, using
		' the win spinner's limit for all three.
		If Wert > SpinSieg.Maximum Then Wert = SpinSieg.Maximum
		Return Wert
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		command.Parameters.Clear()
		' The old row goes first, so saving twice leaves one row for the file.
		command.CommandText = "DELETE * FROM Lochspielwertung WHERE FileNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		command.CommandText = "INSERT INTO Lochspielwertung (FileNr, Sieg_T1, Sieg_T2, Niederlage_T1, Niederlage_T2, Allsquare_T1, Allsquare_T2) VALUES (?, ?, ?, ?, ?, ?, ?)"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@Sieg_T1", CInt(Int(SpinSieg.Value)))
		' The fraction becomes tenths: 1.5 gives Int 1, then (1.5 - 1) * 10 = 5.
		command.Parameters.AddWithValue("@Sieg_T2", CInt((SpinSieg.Value - Int(SpinSieg.Value)) * 10))
		command.Parameters.AddWithValue("@Niederlage_T1", CInt(Int(SpinNiederlage.Value)))
		command.Parameters.AddWithValue("@Niederlage_T2", CInt((SpinNiederlage.Value - Int(SpinNiederlage.Value)) * 10))
		command.Parameters.AddWithValue("@Allsquare_T1", CInt(Int(SpinAllsquare.Value)))
		command.Parameters.AddWithValue("@Allsquare_T2", CInt((SpinAllsquare.Value - Int(SpinAllsquare.Value)) * 10))
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

End Class
