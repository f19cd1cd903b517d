Imports System.Drawing.Printing
Partial Class FPin
	Inherits System.Windows.Forms.Form

	' Pin positions of the open day (table PinPosition, Bagger5100_5): one per hole (9 on a nine-hole
	' day) and two comment lines, for FileNr = File and TurnierNr = TurnAktuellNr. FStart opens it when
	' the start list ends through "Fahnenpositionen" (Druck_Pin). OK writes the fields back; Drucken
	' prints the pin list: each flight of the saved start list (Startlst.dat) with its start time and
	' names, without entry number and second tee, and below it the positions and comments.

	Private Tage As DatumTyp
	Private Flights As New List(Of String())        'Startzeit und Namen je Flight
	Private LetzterEintrag As Integer
	Private m_CurrentPage As Short

	Private Sub FPin_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Me.Text = res("1072")
		Label1.Text = res("3400")
		Command1.Text = res("158")
		Command2.Text = res("1")
		Command3.Text = res("448")
		' Demoversion: nichts zu drucken, wie bei den anderen Listen
		Command3.Enabled = Not DemoVers
		FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
		FileGet(1, Tage, 1)
		FileClose(1)
		LadePositionen()
	End Sub

	Private Sub LadePositionen()
		Dim Loch As Short
		With Grid1
			.Rows.Clear()
			.Columns.Clear()
			.ColumnCount = 2
			.Columns(0).HeaderText = res("214")
			.Columns(0).Width = 60
			.Columns(0).ReadOnly = True
			.Columns(1).HeaderText = res("1072")
			.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
			For Loch = 1 To IIf(Tage._9Lochturnier, 9, 18)
				.Rows.Add(New Object() {Loch, ""})
			Next
		End With
		command.Parameters.Clear()
		command.CommandText = "Select * From PinPosition where FileNr = ? and TurnierNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		dataReader = command.ExecuteReader
		If dataReader.Read Then
			Text1.Text = RTrim(CStr(dataReader.Item("Comment_1") & ""))
			Text2.Text = RTrim(CStr(dataReader.Item("Comment_2") & ""))
			For Each Reihe As DataGridViewRow In Grid1.Rows
				Reihe.Cells(1).Value = RTrim(CStr(dataReader.Item("Hole_" & Reihe.Cells(0).Value) & ""))
			Next
		End If
		dataReader.Close()
		command.Parameters.Clear()
	End Sub

	Private Function Position(ByVal Reihe As DataGridViewRow) As String
		Return Microsoft.VisualBasic.Left(Trim(CStr(Reihe.Cells(1).Value & "")), 15)
	End Function

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim Spalten As String = "FileNr, TurnierNr, Comment_1, Comment_2"
		Dim Werte As String = "?, ?, ?, ?"
		Grid1.EndEdit()
		command.Parameters.Clear()
		command.CommandText = "Delete * From PinPosition where FileNr = ? and TurnierNr = ?"
		command.Parameters.AddWithValue("@FileNr", Val(File))
		command.Parameters.AddWithValue("@TurnierNr", TurnAktuellNr)
		command.ExecuteNonQuery()
		' FileNr und TurnierNr bleiben die ersten beiden Parameter
		command.Parameters.AddWithValue("@Comment_1", Trim(Text1.Text))
		command.Parameters.AddWithValue("@Comment_2", Trim(Text2.Text))
		For Each Reihe As DataGridViewRow In Grid1.Rows
			Spalten = Spalten & ", Hole_" & Reihe.Cells(0).Value
			Werte = Werte & ", ?"
			command.Parameters.AddWithValue("@Hole_" & Reihe.Cells(0).Value, Position(Reihe))
		Next
		command.CommandText = "INSERT INTO PinPosition (" & Spalten & ") VALUES (" & Werte & ")"
		command.ExecuteNonQuery()
		command.Parameters.Clear()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
		Dim Flight As FlightTyp
		Dim Zeile As List(Of String)
		Dim fl, i As Short
		Grid1.EndEdit()
		With PrintDialog1
			.AllowSomePages = False
			.AllowSelection = False
			.AllowPrintToFile = False
			.AllowCurrentPage = False
			.Document = PD_Pin
			If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		End With
		' Die Flights der gespeicherten Startliste: Startzeit und die Namen, wie FStartliste sie einliest
		Flights.Clear()
		If Exists("Startlst.dat") Then
			FileOpen(1, "Startlst.dat", OpenMode.Random, , , Len(Flight))
			For fl = 1 To LOF(1) / Len(Flight)
				FileGet(1, Flight, fl)
				Zeile = New List(Of String) From {FStartlisteLoch.holeStartzeit(Flight.Startzeit)}
				For i = 1 To Flight.Zahl
					If Flight.SpNr(i) <> 0 Then Zeile.Add(SpielerName(Flight.SpNr(i), False, True))
				Next
				Flights.Add(Zeile.ToArray())
			Next
			FileClose(1)
		End If
		LetzterEintrag = 0
		m_CurrentPage = 0
		PD_Pin.DocumentName = res("1072")
		Try
			PD_Pin.Print()
		Catch
			MsgBox(res("322"), 16, TitelName)
		End Try
	End Sub

	Private Sub PD_Pin_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles PD_Pin.QueryPageSettings
		' A4 hochkant; die Ränder gelten in Millimetern wie die PageUnit beim Zeichnen
		For Each Pap As PaperSize In PD_Pin.PrinterSettings.PaperSizes
			If Pap.Kind = PaperKind.A4 Then
				e.PageSettings.PaperSize = Pap
				Exit For
			End If
		Next
		Druckbereich(e.PageSettings)
		Din4Höhe = e.PageSettings.PrintableArea.Height * 0.254F
		e.PageSettings.Margins.Left = 15
		e.PageSettings.Margins.Top = 10
	End Sub

	' Text in Zeile (Zeilenhöhe TxtB) ab X mm, abgeschnitten nach Breite mm.
	Private Sub Drucke(ByVal ev As PrintPageEventArgs, ByVal Zeile As Single, ByVal X As Single, ByVal Txt As String, ByVal F As Font, Optional ByVal Breite As Single = 180)
		DruckText(ev.Graphics, Txt, F, Brushes.Black, New RectangleF(ev.MarginBounds.Left + X, ev.MarginBounds.Top + Zeile * TxtB, Breite, F.GetHeight(ev.Graphics)), New StringFormat(StringFormatFlags.NoWrap))
	End Sub

	Private Sub PD_Pin_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles PD_Pin.PrintPage
		Dim F As New Font("Arial", 10)
		Dim FF As New Font("Arial", 10, FontStyle.Bold)
		Dim Zeile As Single = 3
		Dim Block As Single
		Dim k, Neun, i As Integer

		ev.Graphics.PageUnit = GraphicsUnit.Millimeter
		TxtB = F.GetHeight(ev.Graphics)
		m_CurrentPage = m_CurrentPage + 1
		Drucke(ev, 0, 0, TurnierName() & " - " & RTrim(Tage.Turnier), New Font("Arial", 12, FontStyle.Bold))
		Drucke(ev, 1.5, 0, res("1072") & "  " & SchreibDat(Tage.Datum, False), F)
		Drucke(ev, 1.5, 155, res("331") & " " & m_CurrentPage, F, 25)
		' Je Flight: Startzeit und Namen, Kommentar 1, je neun Löcher Nummern und Positionen, Kommentar 2
		Block = 4.3 + 2.2 * (Grid1.RowCount \ 9)
		For k = LetzterEintrag To Flights.Count - 1
			If k > LetzterEintrag And ev.MarginBounds.Top + (Zeile + Block) * TxtB > Din4Höhe - 10 Then
				LetzterEintrag = k
				ev.HasMorePages = True
				Exit Sub
			End If
			ev.Graphics.DrawLine(New Pen(Color.Black, 0.3F), ev.MarginBounds.Left, ev.MarginBounds.Top + Zeile * TxtB, ev.MarginBounds.Left + 180, ev.MarginBounds.Top + Zeile * TxtB)
			Zeile = Zeile + 0.3F
			For i = 0 To Flights(k).Length - 1
				Drucke(ev, Zeile, IIf(i = 0, 0, 22 + (i - 1) * 40), Flights(k)(i), FF, IIf(i = 0, 20, 38))
			Next
			Zeile = Zeile + 1.3F
			Drucke(ev, Zeile, 0, Text1.Text, F)
			Zeile = Zeile + 1.2F
			For Neun = 0 To Grid1.RowCount \ 9 - 1
				Drucke(ev, Zeile, 0, res("214"), FF, 20)
				For i = 0 To 8
					Drucke(ev, Zeile, 22 + i * 18, CStr(Grid1.Rows(Neun * 9 + i).Cells(0).Value), FF, 17)
					Drucke(ev, Zeile + 1, 22 + i * 18, Position(Grid1.Rows(Neun * 9 + i)), F, 17)
				Next
				Zeile = Zeile + 2.2F
			Next
			Drucke(ev, Zeile, 0, Text2.Text, F)
			Zeile = Zeile + 1.5F
		Next
		ev.HasMorePages = False
	End Sub

End Class
