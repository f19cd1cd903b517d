' Draws the page header for the printed annual evaluation and handles the form's selection
' controls. The two header routines are meant to run at the top of every printed page, using
' drawing calls on a Bagger instance. Each one moves ErsteZeile below the header so the body can
' continue from there. The helper functions format single scores, map a rank to points and count
' the rounds to evaluate. The combo and activation handlers reset the grid and menus and check the
' Comb flag before calling AktiviereButton or Reinige_Menü.
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' While True, the combo handlers skip their follow-up calls, and Activated starts Timer1
	''' instead.
	''' </summary>
	Dim Comb As Boolean
	
	Public WithEvents ComboKlasse As System.Windows.Forms.ComboBox
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Mnu_21 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Mnu_22 As System.Windows.Forms.ToolStripMenuItem
	
	Private Sub Gosub_Kopf(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef j4 As Short, ByRef M As Short, ByVal SO As String, ByRef ErsteZeile As Single, ByVal Breite As Single, ByRef AnfangZ1 As Single)
		' Static, so the titles set on page 1 survive into the PrintPage calls for later pages.
		Static t1, t2 As String
		Dim mo As New Bagger
		Dim G As Boolean
		Dim BereichText, Text, TO23, Sek As String
		
		If Check1_CheckState Then BereichText = "(" & MODULE1.res("591") & ")"
		G = IIf(Combo1.SelectedIndex = 0, True, False)
		j4 = 0
		
		Sek = IIf(Not DruckerAktiv, LabelS(5).Text, SO)
		
		Text = IIf(Check1_CheckState = 1, MODULE1.res("604") & " ", "")
		TO23 = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & MODULE1.res("40") & ")")
		
		If m_CurrentPage = 1 Then
			Call mo.Ueberschrift2(ev, TxtL, TxtB, t1, t2, Breite - 1, ErsteZeile, "")
		Else
			ErsteZeile = 1
		End If
		AnfangZ1 = ErsteZeile
        Call mo.LinieQ(ev, True, TxtL, TxtB, ErsteZeile - 1, 0, Breite - 1)
        ' Each #-terminated text field is paired with one comma-terminated entry in the position
        ' string, four of each here.
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.2, mo.MaxT(ev, TxtL, TxtB, 7, Grid1.Columns(0).Name, False) _
                  & "#" & mo.MaxT(ev, TxtL, TxtB, 6, Grid1.Columns(2).Name, False) & "#" _
                   & mo.MaxT(ev, TxtL, TxtB, 6, Grid1.Columns(3).Name, False) & "#" _
                   & mo.MaxT(ev, TxtL, TxtB, 9, Grid1.Columns(5).Name, False) & "#" _
                   , "3.5,36.25,6,41.5,", "Mitte", False, 0, False, False)


		
        ' Two fields, two positions: the left-aligned headings printed on the same row as the
        ' centred ones.
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.2, MODULE1.res("92") & "#" & MODULE1.res("520") & " " & BereichText & "#", "7.5,41.75,", "Links", False, 0, False, False)
		
        Call mo.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 0.5, 0, Breite - 1)
		
		Call mo.Linie(ev, False, TxtL, TxtB, "0,5,30,6.5,5.5,34,10,", 1.5, ErsteZeile - 1)
		
		Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 1.1, t1 & "#", "1,", "Links", False, 13, False, False)
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.3, t2 & "#", "1,", "Links", False, 8, False, False)
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.2, MODULE1.res("331") & " " & m_CurrentPage.ToString & "#", CStr(Breite - 1) & ",", "Rechts", False, 0, False, False)
		
        Call mo.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 2.8, 0, Breite - 1)
        ' The body starts right below the closing rule drawn at the same offset.
        ErsteZeile = ErsteZeile + 2.8
	End Sub
	''' <summary>
	''' Same flow as Gosub_Kopf, but prints seven grid column names, four centred and three
	''' left-aligned, with its own separator layout.
	''' </summary>
	Private Sub Gosub_KopfGE(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef j4 As Short, ByRef M As Short, ByVal SO As String, ByRef ErsteZeile As Single, ByVal Breite As Single, ByRef AnfangZ1 As Single)
		Static t1, t2 As String
		Dim mo As New Bagger
		Dim G As Boolean
		Dim BereichText, Text, Kopfzeile, TO23, Sek As String
		
        If Check1_CheckState Then BereichText = "(" & MODULE1.res("591") & ")"
		G = IIf(Combo1.SelectedIndex = 0, True, False)
        j4 = 0
        Sek = IIf(Not DruckerAktiv, LabelS(5).Text, SO)
        Text = IIf(Check1_CheckState = 1, MODULE1.res("604") & " ", "")
		TO23 = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & MODULE1.res("40") & ")")

        If m_CurrentPage = 1 Then
            Kopfzeile = MODULE1.TurnierName() & "#TOURNAMENT: " & MODULE1.res("624") & " " & UCase(MODULE1.AnalysiereWertung(LabelS(5).Text)) & "#" & StatusBar1.Items(0).Text & "#" & LabelS(2).Text & " - " & LabelS(3).Text & "#"
			Call mo.Ueberschrift2(ev, TxtL, TxtB, t1, t2, Breite - 1, ErsteZeile, "")
		Else
			ErsteZeile = 1
		End If
		AnfangZ1 = ErsteZeile
        Call mo.LinieQ(ev, True, TxtL, TxtB, ErsteZeile - 1, 0, Breite - 1)
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.25, Grid1.Columns(0).Name & "#" & Grid1.Columns(3).Name & "#" & Grid1.Columns(4).Name & "#" & Grid1.Columns(6).Name & "#", "3.5,55.5,7,21.5,", "Mitte", False, 0, False, False)
		Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile - 0.25, Grid1.Columns(1).Name & "#" & Grid1.Columns(2).Name & "#" & Grid1.Columns(5).Name & "#", "7,28,35,", "Links", False, 0, False, False)
		
		Call mo.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 0.5, 0, Breite - 1)
		
		Call mo.Linie(ev, False, TxtL, TxtB, "0,5,28,21,7,7,13,10,", 1.5, ErsteZeile - 1)
		
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 1.1, t1 & "#", "1,", "Links", False, 13, False, False)
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.3, t2 & "#", "1,", "Links", False, 8, False, False)
        Call mo.DZeile(ev, TxtL, TxtB, ErsteZeile + 2.2, MODULE1.res("331") & " " & m_CurrentPage.ToString & "#", CStr(Breite - 1) & ",", "Rechts", False, 0, False, False)
		
        Call mo.LinieQ(ev, False, TxtL, TxtB, ErsteZeile + 2.8, 0, Breite - 1)
        ErsteZeile = ErsteZeile + 2.8
	End Sub
	''' <summary>
	''' Ranks below 19 look up their points in RangPkt; for example, Rang 3 returns RangPkt(3),
	''' while 19 or higher returns 0.
	''' </summary>
	Private Function RangPunkte(ByRef Rang As Short, ByRef RangPkt() As Short) As Short
		If Rang < 19 Then
            RangPunkte = RangPkt(Rang)
		Else
			RangPunkte = 0
		End If
	End Function
	''' <summary>
	''' Values under 999 in magnitude are ordinary scores; larger values are status codes. With a
	''' nonzero j, a sign is forced, so 2.5 becomes "+2.5"; with j = 0 it prints as "2.5".
	''' </summary>
	Private Function SchreibEinzel(ByRef ESu As String, ByRef Anzeigerunden As Short, ByRef Einzel As Single, ByRef Sp As Short, ByRef SuP As Single, ByRef j As Short, ByRef SpArt As String) As String
		Dim F, C As String
		Dim Q As Single
		SchreibEinzel = ""
		If Math.Abs(Einzel) < 999 Then
			If Int(Einzel) = Einzel Then
				F = IIf(Einzel < 0, "-0", "+0")
				If j = 0 Then F = "0"
				If Sp > Anzeigerunden + 1 And j = 0 Then F = "0"
			Else
				F = IIf(Einzel < 0, "-0.0", "+0.0")
				If j = 0 Then F = "0.0"
				If Sp > Anzeigerunden + 1 And j = 0 Then F = "0.0"
			End If
			SchreibEinzel = String.Format("{0:" & F & "}", Einzel)
			' With the format "-0", a negative value such as -3 gets both the literal "-" and the
			' sign, giving "--3"; dropping one character leaves "-3".
			If Strings.Left(SchreibEinzel, 2) = "--" Then SchreibEinzel = Strings.Right(SchreibEinzel, Len(SchreibEinzel) - 1)
		Else
			' Status codes get text only when MFlag is 0 or less; otherwise the result stays "".
			If MFlag <= 0 Then
				C = IIf(j = 0, "", "+")
				' The code is scaled by Multi for this SpArt before comparing: 1000 gives NR, 1010
				' gives DQ, and 1020 gives Ø. 999 gives Ø only when Gruppe is False.
				Q = Einzel * Multi(SpArt)
				If Q = 1000 Then
					SchreibEinzel = C & "NR" 'k.A.
				ElseIf Q = 1010 Then 
					SchreibEinzel = C & "DQ" 'disq
				ElseIf Q = 1020 Then 
					SchreibEinzel = C & "Ø"
				ElseIf Q = 999 Then 
					If Not Gruppe Then SchreibEinzel = C & "Ø"
				End If
			End If
			' When the condition holds, the caller's running sum SuP is reduced by 1000 * Multi;
			' for example, with Multi = 1 it drops by 1000.
			If Check1_CheckState = 0 And Einzel * Multi(SpArt) <> 999 And SpArt = "Z" Then SuP = SuP - 1000 * Multi(SpArt)
		End If
	End Function
	''' <summary>
	''' Uses the same 999 threshold as SchreibEinzel, so status codes add nothing to a total.
	''' </summary>
	Private Function ZählEinzel(ByRef Einzel As Single) As Single
		If Math.Abs(Einzel) >= 999 Then
			ZählEinzel = 0
		Else
			ZählEinzel = Einzel
		End If
	End Function
	''' <summary>
	''' With Option2, only the rows selected in FRunden's GridTurnier are counted; otherwise every
	''' row is. A positive MFlag caps the result, so 8 rounds with MFlag 5 gives 5.
	''' </summary>
	Private Function ZahlRunden() As Short
		Dim i As Short
		If Option2_Checked = True Then
			For i = 0 To GridTurnier_RowCount - 1
				If My.Forms.FRunden.GridTurnier.Rows(i).Selected = True Then ZahlRunden = ZahlRunden + 1
			Next 
		Else
			ZahlRunden = GridTurnier_RowCount
		End If
		
        If MFlag > 0 Then ZahlRunden = CShort(IIf(MFlag < ZahlRunden, MFlag, ZahlRunden))
	End Function
	
	
	''' <summary>
	''' Team mode clears every List2 check, locks the gender combo at index 0, clears AltKlasse and
	''' enables only Mnu_21. Either mode empties Gitter before RevidiereKlassenSpArt runs.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		Dim i As Integer
		If Combo1.SelectedIndex = 0 Then 'Team
			For i = 0 To List2.Items.Count - 1
				List2.SetItemCheckState(i, System.Windows.Forms.CheckState.Unchecked)
			Next 
			With ComboGeschlecht
				.Enabled = False
				.SelectedIndex = 0
			End With
			AltKlasse = ""
			Mnu_22.Enabled = False
			Mnu_21.Enabled = True
		Else 'Einzel
			Mnu_21.Enabled = False
			Mnu_22.Enabled = True
			ComboGeschlecht.Enabled = True
			List2.Enabled = True
		End If
		With Gitter
			.RowCount = 0
			.Refresh()
		End With
		Dim Gl As String = Gitter.Name
		Call RevidiereKlassenSpArt()
		If Not Comb Then Call AktiviereButton()
	End Sub
	
	Private Sub ComboGeschlecht_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboGeschlecht.SelectedIndexChanged
		If Not Comb Then AktiviereButton()
	End Sub
	
	Private Sub ComboKlasse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboKlasse.SelectedIndexChanged
		If Not Comb Then
            ' SelectedIndex is 0-based, so Reinige_Menü receives the class number starting at 1.
            Call Reinige_Menü(CShort(ComboKlasse.SelectedIndex + 1))
            Call AktiviereButton()
		End If
	End Sub
	
	Private Sub FJahreswertung_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If Comb Then
			' Timer1 is started on activation only while Comb is set.
			With Timer1
				.Enabled = True
				.Start()
			End With
		End If
	End Sub
	
	
	Private Sub FJahreswertung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = e.KeyCode
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F1 'Hilfe
                WinHelp(Me, HelpContextID)
			Case System.Windows.Forms.Keys.Escape
				' FStart's TopMost is cleared before this form closes.
				FStart.TopMost = False
				Me.Close()
		End Select
	End Sub
	
End Class
