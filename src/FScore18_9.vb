Partial Class FScore18_9
	Inherits System.Windows.Forms.Form

	' Stored score cards of Dream.dat (EinzelTyp records). The caller fills Combo2 with one entry
	' per record and LV_List2 with the same texts, each item's ImageKey holding the record
	' number; the card of the chosen entry is shown in Grid1.

	''' <summary>
	''' Prepares the form before the caller fills Combo2 and LV_List2 and shows it.
	''' </summary>
	Public Sub FLoad()
		Combo2.Visible = True
		Me.Text = res("949")
		Command2.Text = res("2042")
		Label1.Text = ""
		With Grid1
			.Rows.Clear()
			.ColumnCount = 21
			.Columns(0).HeaderText = ""
			For i As Integer = 1 To 18
				.Columns(i).HeaderText = CStr(i)
				.Columns(i).Width = 30
			Next i
			.Columns(19).HeaderText = res("2098")
			.Columns(20).HeaderText = res("2099")
		End With
	End Sub

	Private Sub Combo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.SelectedIndexChanged
		If Combo2.SelectedIndex < 0 Or Combo2.SelectedIndex >= LV_List2.Items.Count Then Exit Sub
		ZeigeKarte(CShort(LV_List2.Items(Combo2.SelectedIndex).ImageKey))
	End Sub

	Private Sub FScore18_9_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Me.Visible And Combo2.SelectedIndex >= 0 Then Combo2_SelectedIndexChanged(Combo2, e)
	End Sub

	Private Sub ZeigeKarte(ByVal Slot As Short)
		Dim Karte As EinzelTyp
		Dim Nr, i, Löcher As Short
		Dim Brutto(19), Netto(19) As Object
		Karte.Initialize()
		Nr = FreeFile()
		FileOpen(Nr, "Dream.dat", OpenMode.Random, , , Len(Karte))
		FileGet(Nr, Karte, Slot)
		FileClose(Nr)
		Label1.Text = RTrim(Karte.Turnier) & "   " & SchreibDat(Karte.Datum) & "   Hcp " & Karte.Handi
		Löcher = IIf(Karte._9LochTurnier, 9, 18)
		Brutto(0) = res("187")
		Netto(0) = res("188")
		For i = 1 To 18
			If i <= Löcher Then
				Brutto(i) = Karte.Brutto(i - 1)
				' -1 is a hole without net (LeseScore of an empty field): a pair's card with a decimal
				' handicap keeps only the net total, as FScore shows it.
				If Karte.Netto(i - 1) >= 0 Then Netto(i) = Karte.Netto(i - 1)
			End If
		Next i
		Brutto(19) = Karte.GesBrutto
		' GesNetto holds the net total as a whole number; without net per hole the total is gross less
		' the decimal handicap, with one decimal as in the results list (FVierer).
		Netto(19) = If(Karte.Netto.Take(Löcher).All(Function(n) n < 0), String.Format("{0:0.0}", Karte.GesBrutto - Karte.Handi), CObj(Karte.GesNetto))
		Grid1.Rows.Clear()
		Grid1.Rows.Add(Brutto.Concat(New Object() {Karte.GesPktBrutto}).ToArray)
		Grid1.Rows.Add(Netto.Concat(New Object() {Karte.GesPktNetto}).ToArray)
		' Combo2 names the round; a single card shown without it is headed by the player's name, a
		' team's card (number 5000 and above) by its players' names, as the results list names them.
		If Not Combo2.Visible Then
			Dim Name As String = Trim(SpielerName(Karte.SpNr, False, False))
			If Karte.SpNr >= 5000 Then Name = String.Join(" / ", Karte.TeamNr.Where(Function(n) n > 0).Select(Function(n) Trim(SpielerName(n, False, False))))
			Label1.Text = Name & "   " & Label1.Text
		End If
	End Sub

End Class
