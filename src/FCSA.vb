Partial Class FCSA
	Inherits System.Windows.Forms.Form

	' The values of the last CSA/CBA calculation (Stechen.CSA_Berechnung, CBA_Berechnung2012 or
	' CBA_Berechnung2014 with MitText, called by FVierer.Mnu_CSA_Click), read from Csa.txt in the
	' order they were written: one grid row per value, row 1 the title with the date. For CBA
	' the last rows hold the scale -4 to +1 in columns 3 to 8 with the ranges of buffer scorers
	' that the calculation gives each value. Column 9 holds the row code the FWeb writers read
	' (107 title, 105 label over columns 1 to 6, 1 plain row). "HTML" hands the values to
	' FWeb.CsaHTML, CBA2012_HTML or CBA2014_HTML by the date.

	Const ZahlSpalten As Short = 8
	Private Datum As String

	Private Sub FCSA_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Not Me.Visible Then Exit Sub
		Command2.Text = res("2042")
		LadeWerte()
	End Sub

	Private Sub LadeWerte()
		Dim Werte As New List(Of String)
		Dim Wert As String = ""
		Dim Namen() As String
		Dim Datei, i As Short
		Dim Grenze(5) As Integer

		With Grid1
			.Rows.Clear()
			.ColumnCount = 10
			For i = 0 To 9
				.Columns(i).Width = 50
				.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
			Next i
			.Columns(0).Width = 220
			.Columns(6).Width = 80
			.Columns(8).Visible = False
			.Columns(9).Visible = False
		End With
		Command1.Enabled = False
		Datum = ""
		If Not Exists("Csa.txt") Then
			Label1.Text = res("2062")
			Exit Sub
		End If

		Datei = FreeFile()
		FileOpen(Datei, "Csa.txt", OpenMode.Input)
		Do Until EOF(Datei)
			Input(Datei, Wert)
			Werte.Add(Wert)
		Loop
		FileClose(Datei)
		If Werte.Count = 0 Then Exit Sub
		Datum = Werte(0)

		Select Case Datum
			Case Is < "20120101"
				Namen = Split(res("2065"), "|")
			Case Is < "20140101"
				Namen = Split(res("2066"), "|")
			Case Else
				Namen = Split(res("2067"), "|")
		End Select
		' A file from another rule (more or fewer values) is not shown.
		If Werte.Count <> Namen.Length Then
			Label1.Text = res("2063")
			Exit Sub
		End If

		Label1.Text = TurnierName()
		NeueZeile(IIf(Datum < "20120101", "Competition Stableford Adjustment (CSA)", res("2064")) & " · " & SchreibDat(Datum), "", 107)
		For i = 1 To Werte.Count - 2
			NeueZeile(Namen(i), Werte(i), 105)
		Next i
		If Datum < "20120101" Then
			' As CsaHTML prints it: 33 is +3 for underplays only.
			NeueZeile(Namen(Werte.Count - 1), SchreibCSA(Datum, CShort(Val(Werte(Werte.Count - 1)))), 105)
		Else
			' The ranges of the Select Case in CBA_Berechnung2012/2014: Grenze 1 to 5 are the five
			' values before CBA, the number of players the one before the limits.
			For i = 1 To 5
				Grenze(i) = CInt(Val(Werte(Werte.Count - 7 + i)))
			Next i
			Dim Skala As New DataGridViewRow
			Dim Bereich As New DataGridViewRow
			Skala.CreateCells(Grid1, New Object() {"CBA", "", "-4", "-3", "-2", "-1", "0", "+1", "", 1})
			Bereich.CreateCells(Grid1, New Object() {res("2068"), "", "0 - " & Grenze(1), Grenze(1) + 1 & " - " & Grenze(2), _
				Grenze(2) + 1 & " - " & Grenze(3), Grenze(3) + 1 & " - " & Grenze(4), Grenze(4) + 1 & " - " & Grenze(5) - 1, Grenze(5) & " - " & Werte(5), "", 1})
			Skala.DefaultCellStyle.Font = New Font(Grid1.Font, FontStyle.Bold)
			Grid1.Rows.Add(Skala)
			Grid1.Rows.Add(Bereich)
			NeueZeile(Namen(Werte.Count - 1) & ": " & SchreibCSA(Datum, CShort(Val(Werte(Werte.Count - 1)))), "", 107)
			' The column of the computed value is marked, as the HTML writers shade it.
			i = CShort(Val(Werte(Werte.Count - 1))) + 6
			If i >= 2 And i <= 7 Then
				Skala.Cells(i).Style.BackColor = Color.LightGray
				Bereich.Cells(i).Style.BackColor = Color.LightGray
			End If
		End If
		Command1.Enabled = True
	End Sub

	Private Sub NeueZeile(ByVal Text As String, ByVal Wert As String, ByVal Code As Short)
		Dim Nr As Integer = Grid1.Rows.Add(New Object() {Text, "", "", "", "", "", Wert, "", "", Code})
		If Code = 107 Then Grid1.Rows(Nr).DefaultCellStyle.Font = New Font(Grid1.Font, FontStyle.Bold)
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim arr(Grid1.RowCount, Grid1.ColumnCount) As ModDgv.C1
		For Z As Integer = 0 To Grid1.RowCount
			For S As Integer = 0 To Grid1.ColumnCount
				arr(Z, S) = New ModDgv.C1
			Next S
		Next Z
		Select Case Datum
			Case Is < "20120101"
				FWeb.CsaHTML()
			Case Is < "20140101"
				FWeb.CBA2012_HTML(Me, Grid1, ZahlSpalten, arr)
			Case Else
				FWeb.CBA2014_HTML(Me, Grid1, ZahlSpalten, arr)
		End Select
	End Sub

End Class
