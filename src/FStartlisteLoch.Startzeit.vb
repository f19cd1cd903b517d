' Manages the start-time boxes, changes to the flight count, printing and deleting of a start
' list, and AM/PM conversion of start times. Button1_Click grows or shrinks the grid of flights to
' match the typed number, passing players out of removed rows to Transfer_StartName first. The
' hour and minute boxes filter keys, move focus from hours to minutes, and are normalised on
' leaving; StartzeitFormat stops that focus jump while the hour text is rewritten. Mnu_Druck
' either builds an HTML header for FWeb or prints or previews PD_Druck, and several menu items
' finish by clicking Command10. speicherStartzeit and holeStartzeit convert between stored 24-hour
' "HH:MM" text and 12-hour display text.
Option Strict Off
Option Explicit On

Partial Friend Class FStartlisteLoch
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Built in Mnu_Druck from header fields joined by "#".
	''' </summary>
	Dim SOHTML As String 'Startliste() für Startliste_HTML
	''' <summary>
	''' Reset to 1 before each printed copy in Mnu_Druck.
	''' </summary>
	Dim NrGrid As Short 'Gridaktualisierung: Index der Gridtabellen-Einträge
	''' <summary>
	''' True only while prüfStartzeit rewrites the hour text, so TStartzeit_H_TextChanged does not
	''' move focus to the minutes box.
	''' </summary>
	Dim StartzeitFormat As Boolean 'Stundenfeld wird formatiert

	Public WithEvents Command10 As System.Windows.Forms.Button
	Friend WithEvents PD_Druck As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog

	''' <summary>
	''' Takes the flight number in the last grid row as the current count K. A larger typed number
	''' rebuilds the grid through ErstelleGridstart. A smaller one removes every row after the
	''' target flight. If the numbers are equal, only the relabelling at the end runs.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		'* FlightZahl verändern
		Dim I, Ztanz As Short
		Dim L As Short
		Dim J, K As Short
		Dim A As Short

		If Val(TFlightzahl.Text) = 0 Then
			MsgBox(res(1024), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Master of Tournaments©")
			TFlightzahl.Focus()
		Else

			' Example: the last row shows 12 and the user types 10, so the shrink branch runs.
			K = CShort(GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value) '* letzte FlightNr Aufstellungsliste
			If Val(TFlightzahl.Text) = 0 Then
				TFlightzahl.Text = CStr(K)
			Else
				Select Case K
					Case Is < CShort(Val(TFlightzahl.Text))
						'* Vergrößerung der Flightzahl
						ErstelleGridstart(CShort(Val(TFlightzahl.Text)))
					Case Is > CShort(Val(TFlightzahl.Text))
						'** Verkleinerung der Flightzahl

						'gesuchten Flight im Grid finden
						For I = GridStart.RowCount - 1 To 0 Step -1
							If Val(GridStart.Rows(I).Cells(0).Value) = Val(TFlightzahl.Text) Then Exit For
						Next I

						'prüfen, ob in den zu löschenden Reihen Spieler eingetragen sind
						For J = I + 1 To GridStart.RowCount - 1
							' The question is asked at most once. No restores the old count and
							' leaves; Yes stops the check and removal goes ahead.
							If GridStart.Rows.Item(J).Cells(8).Value <> "" Then
								'*** Bestätigung des Löschens
								If MsgBox(res(430), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Master of Tournaments©") = MsgBoxResult.No Then
									TFlightzahl.Text = CStr(GridStart.Rows(GridStart.RowCount - 1).Cells(0).Value) 'Ursprungszahl wiederherstellen
									Exit Sub
								Else
									Exit For
								End If
							End If
						Next
						' L is fixed before removing because RowCount shrinks. Each pass deletes
						' the row at I+1, so the next row moves up into that index.
						L = GridStart.RowCount - 1
						For J = I + 1 To L
							If GridStart.Rows(I + 1).Cells(8).Value <> "" Then Transfer_StartName((I + 1))
							GridStart.Rows.RemoveAt(I + 1)
						Next

				End Select

				'*Neue Nummer in Nummernreihe einfügen, und alle Nummern danach aktualisieren
				If Not AktuelleMarkierung(A, Ztanz) Then
					BeschrifteNeueReihe(GridStart.RowCount - 1)
				End If
				BeschrifteLetzteReihe()
				GChange = True
			End If
		End If

	End Sub
	''' <summary>
	''' Returns the game type for each class. NettoKl fills KlNr from the male and/or female class
	''' handicaps, depending on Tage.Klasse, and N is the largest count. Art takes one type per
	''' class from the SpArt or SpArtE fields, depending on Turnierart. Consecutive classes with the
	''' same type form runs from B(k) to E(k).
	''' </summary>
	Function Startlist_Spielart(ByVal Tage As DatumTyp) As String
		Dim Spielarten As String
		Dim A As Object, Ltz(1) As String
		Dim B(1), E(1) As Short
		Dim I, J As Short
		Dim K As Short
		Dim L As Short
		Dim M As String
		Dim N As Short
		Dim Klasse(6), Netto(6) As Single
		Dim KlNr(2) As Short
		Dim NKl As Boolean
		Dim Jahr As String
		Dim Art(5) As String

		NKl = False
		A = New Object() {"A", "B", "C", "D", "E", "F"}
		Jahr = Tage.Datum

		For K = 0 To 2
			KlNr(K) = 1
		Next K

		If Tage.Klasse = 3 Then
			NettoKl(NKl, I, KlNr(2), Klasse, Netto, Tage.KlHandi_m, Jahr)
			L = KlNr(2)
		Else
			NettoKl(NKl, I, KlNr(0), Klasse, Netto, Tage.KlHandi_m, Jahr)
			If Tage.Klasse = 1 Then L = KlNr(0)
			NettoKl(NKl, I, KlNr(1), Klasse, Netto, Tage.KlHandi_f, Jahr)
			If Tage.Klasse = 2 Then L = KlNr(1)
		End If

		For K = 0 To 2
			If KlNr(K) > N Then N = KlNr(K)
		Next K

		If Tage.Turnierart = 0 Then
			Art(0) = Tage.SpArt_0
			Art(1) = Tage.SpArt_1
			Art(2) = Tage.SpArt_2
			Art(3) = Tage.SpArt_3
			Art(4) = Tage.SpArt_4
			Art(5) = Tage.SpArt_5
		Else
			Art(0) = Tage.SpArtE_0
			Art(1) = Tage.SpArtE_1
			Art(2) = Tage.SpArtE_2
			Art(3) = Tage.SpArtE_3
			Art(4) = Tage.SpArtE_4
			Art(5) = Tage.SpArtE_5
		End If

		Spielarten = Art(0)
		B(1) = 0
		J = 1
		Ltz(1) = Art(0)
		' Example: N = 4 with types X, X, Y, Y gives run 1 as classes 0–1 and run 2 as classes
		' 2–3. The text is "Klasse A - B: Art(X), Klasse C - D: Art(Y)". If all types are equal, J
		' stays 1 and only the single type name is returned.
		For K = 1 To N - 1
			If Art(K) <> Spielarten Then
				J = J + 1
				ReDim Preserve Ltz(J), B(J), E(J)
				Ltz(J) = Art(K)
				B(J) = K
				E(J - 1) = K - 1
				Spielarten = Art(K)
			End If
		Next K

		If J = 1 Then
			Startlist_Spielart = MODULE1.Art(Spielarten)
		Else
			' The last run always ends at class N-1.
			E(J) = N - 1
			For K = 1 To J
				' A run of one class shows a single letter.
				If B(K) = E(K) Then
					M = "Klasse " & A(B(K))
				Else
					M = "Klasse " & A(B(K)) & " - " & A(E(K))
				End If
				Startlist_Spielart = Startlist_Spielart & M & ": " & MODULE1.Art(Ltz(K)) & ", "
			Next K

			'Rechten zwei Stellen abhacken
			Startlist_Spielart = Strings.Left(Startlist_Spielart, Len(Startlist_Spielart) - 2)
		End If
	End Function
	Private Sub TStartzeit_H_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStartzeit_H.Enter
		'Beim Hineingehen alles auswählen
		TStartzeit_H.SelectAll()
	End Sub
	Private Sub TStartzeit_H_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TStartzeit_H.KeyPress

		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii

			' Backspace and digits pass through. A colon moves the focus to the minutes box and is
			' dropped. All other characters are rejected.
			Case 8, Asc("0") To Asc("9")
				'Keyascii nicht bearbeiten

			Case 58 ':
				TStartzeit_M.Focus()
				KeyAscii = 0

			Case Else
				'keine Buchstaben akzeptieren
				KeyAscii = 0
		End Select

		' Setting Handled keeps the rejected or consumed key out of the box.
		If KeyAscii = 0 Then e.Handled = True
	End Sub
	Private Sub TStartzeit_H_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStartzeit_H.Leave
		prüfStartzeit()
	End Sub
	''' <summary>
	''' Runs when either box is left, and skips empty boxes. In AM/PM mode the hour is clamped to
	''' 1–12; otherwise 24 or more becomes 0. The hour is then written with two digits, so "7"
	''' becomes "07" and "25" becomes "00". Minutes above 59 become 59.
	''' </summary>
	Sub prüfStartzeit()

		Dim H As Integer

		With TStartzeit_H
			If Trim(.Text) <> "" Then
				H = CInt(Val(.Text))
				If AMPM Then
					If H > 12 Then H = 12
					If H = 0 Then H = 1
				Else
					If H >= 24 Then H = 0
				End If
				' Without the flag, writing two-digit text would trigger TextChanged and move
				' focus to the minutes box.
				StartzeitFormat = True
				.Text = String.Format("{0:00}", H)
				StartzeitFormat = False
			End If
		End With

		With TStartzeit_M
			If Trim(.Text) <> "" Then
				H = CInt(Val(.Text))
				'Eingabe einer unsinnigen Zahl
				If Val(.Text) > 59 Then .Text = 59
			End If
		End With

	End Sub
	Private Sub TStartzeit_H_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStartzeit_H.TextChanged
		' After two hour digits are typed, focus moves on, where Enter selects the old minutes for
		' overwriting.
		If Len(TStartzeit_H.Text) = 2 AndAlso Not StartzeitFormat Then
			'Focus in die richtige Reihenfolge setzen
			TStartzeit_M.Focus()
		End If
	End Sub
	Private Sub TStartzeit_M_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStartzeit_M.Enter
		'Beim Hineingehen alles auswählen
		TStartzeit_M.SelectAll()
	End Sub
	Private Sub TStartzeit_M_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TStartzeit_M.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Select Case KeyAscii

			Case 8, Asc("0") To Asc("9")
				'alle Symbole

			Case Else
				'keine Buchstaben akzeptieren
				KeyAscii = 0
		End Select

		If KeyAscii = 0 Then e.Handled = True
	End Sub
	Private Sub TStartzeit_M_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TStartzeit_M.Leave
		prüfStartzeit()
	End Sub

	Private Sub PrintPreviewDialog1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Activated
		' Restarts page counting each time the preview window becomes active.
		m_CurrentPage = 0
	End Sub
	Private Sub PrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load
		PrintPreviewDialog1.Top = 0
	End Sub
	Private Sub Mnu_Labels_Scorekarten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Labels_Scorekarten.Click
		' Sets the score-card flag, then runs the same Command10 handler that Mnu_Zurück uses.
		Druck_Scorekarte = True
		Command10.PerformClick()
	End Sub
	Private Sub Mnu_Zurück_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Zurück.Click
		Command10.PerformClick()
	End Sub
	Private Sub Mnu_Startlistelöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Startlistelöschen.Click
		'Löschen Startliste
		Dim Dat As New Dateienmanager
		Dim Z As Long
		' Only a Yes answer passes "Startlst.dat" to Tod, has Dateienmanager run
		' Speicher_Startlst, and sets Gelöscht before Command10 runs.
		Z = MsgBox(res(431), MsgBoxStyle.Question + MsgBoxStyle.YesNo, res(115))
		If Z = MsgBoxResult.No Then Exit Sub
		Tod("Startlst.dat")
		Dat.Speicher_Startlst()
		Gelöscht = True

		Command10.PerformClick()
	End Sub
	Private Sub Mnu_Hilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Hilfe.Click
		WinHelp(Me, HelpContextID)
	End Sub
	''' <summary>
	''' FragNach collects the print options and returns False on cancel. HTML is cleared first, so
	''' the HTML branch runs only if it is True after FragNach.
	''' </summary>
	Private Sub Mnu_Druck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Druck.Click
		Dim Rang As Boolean
		Dim PlatzTyp As PlatzZuordnungsTyp
		'Startliste drucken
		Dim C_Ex As Short
		Dim F As Long
		Dim DruckExemplar As Short = 1
		Dim I As Short
		Dim N As Long
		Dim List_Drucken As Boolean = False
		TeeStart = 0
		HTML = False

		If Not FragNach(False, Me, res(441), Rang, DruckExemplar, List_Drucken, False, True, False) Then Exit Sub

10:
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		' If no start option is checked, DStartArt keeps its earlier value.
		If StartNormal.Checked Then
			DStartArt = res(416)
		Else
			If StartKanone.Checked Then
				DStartArt = res(417)
			Else
				If Start2Tees.Checked Then
					DStartArt = res(418)
				End If
			End If
		End If

		DStartArt = Replace(DStartArt, "&", "")  ' ohne das Zugriffszeichen der Option
		D_vw = IIf(Tage.vw, res(48), res(49))
		Schreibe_Txt()

		'* letzter Spielereintrag

		For I = 0 To GridStart.RowCount - 1
			If PrüfString(CStr(GridStart.Rows(I).Cells(3).Value)) <> " " Then LetzterGridEintrag = I
		Next I

		For I = LetzterGridEintrag To GridStart.RowCount - 1
			LetzterGridEintrag = I
			If GridStart.Rows(I).DividerHeight = 1 Then Exit For
		Next I

		If HTML Then

			F = FreeFile()
			' Only the first record of PlatzOrd.dat is read, for the course name in the header.
			FileOpen(F, "PlatzOrd.dat", OpenMode.Random, , OpenShare.Default, Len(PlatzTyp))
			FileGet(F, PlatzTyp, 1)
			FileClose(F)
			SOHTML = TurnierName() & " - " & RTrim(Tage.Turnier) & "#" & "Startliste für den " & SchreibDat(Tage.Datum, False) & "#" & "Golfplatz: " & RTrim(PlatzTyp.Name) & "#" & Turnierart(Tage.Turnierart, Nothing) & " · " & Me.Startlist_Spielart(Tage) & " · " & D_vw & "#" & "Startart: " & DStartArt & "#"
			FWeb.Startliste_HTML(Me, GridStart, 6, "", SOHTML, UpDown1.Text, GridStart.RowCount - 1, arrS, "L")
			System.Windows.Forms.Cursor.Current = Cursors.Default
		Else
			' Each copy resets the counters and prints or previews once. A printer error jumps to
			' 11, shows a message and skips the remaining copies.
			For C_Ex = 1 To DruckExemplar
				LetzterEintrag = 0
				m_CurrentPage = 0
				NrGrid = 1
				On Error GoTo 11
				If PrinterName <> "" Then PD_Druck.PrinterSettings.PrinterName = PrinterName
				PD_Druck.DocumentName = res(448)
				If PrinterTrue Then
					PD_Druck.Print()
				Else
					With FDruckertest
						.PrintPreviewControl1.Document = PD_Druck
						.PrintPreviewControl1.Show()
						.ShowDialog()
					End With
				End If
			Next C_Ex
		End If

		Me.Focus()
		Exit Sub

11:
		N = MsgBox(res(322), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Master of Tournaments©")
		Me.Focus()
	End Sub

	Private Sub FStartlisteLoch_Closing(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim CListe_Cancel As Short
		CListe_Cancel = e.Cancel
		' While ITErfolg is set, an ordinary close goes through Command10. Only UnloadperCommand
		' lets the form close directly.
		If UnloadperCommand Or Not (ITErfolg) Then Exit Sub
		Command10.PerformClick()
	End Sub

	''' <summary>
	''' Expects hours at characters 1–2 and minutes at 4–5. Any "P" or "A" anywhere in the text
	''' selects PM or AM. Examples: "07:30 PM" gives "19:30", "12:15 AM" gives "00:15", and "12:05
	''' PM" stays "12:05".
	''' </summary>
	Public Shared Function speicherStartzeit(ByVal Zeit As String) As String
		'* Wandelt eine Startzeit mit AM/PM in das 24-Stunden-Format um
		Dim H, M As Integer

		H = CInt(Strings.Left(Zeit, 2))
		M = CInt(Mid(Zeit, 4, 2))

		If InStr(Zeit, "P") > 0 And H <> 12 Then
			H = H + 12
		End If

		If InStr(Zeit, "A") > 0 And H = 12 Then
			H = H - 12
		End If

		speicherStartzeit = String.Format("{0:00}", H) & ":" & String.Format("{0:00}", M)

	End Function
	''' <summary>
	''' Does the reverse of speicherStartzeit, and only in AM/PM mode; otherwise the text is
	''' returned unchanged. Examples: "00:10" gives "12:10 AM", "13:45" gives "01:45 PM", and
	''' "12:00" gives "12:00 PM".
	''' </summary>
	Public Shared Function holeStartzeit(ByVal Zeit As String) As String
		'Startzeit Anzeige (zeitP/A) - das aktuelle Format holen
		Dim M, H As Integer
		Dim AMPM_Boo As String

		If AMPM Then
			H = CInt(Strings.Left(Zeit, 2))
			M = CInt(Mid(Zeit, 4, 2))

			If H < 12 Then
				AMPM_Boo = " AM"
				If H = 0 Then H = 12
			ElseIf H >= 12 Then
				AMPM_Boo = " PM"
				If H > 12 Then H = H - 12
			End If

			holeStartzeit = String.Format("{0:00}", H) & ":" & String.Format("{0:00}", M) & AMPM_Boo
		Else
			holeStartzeit = Zeit
		End If
	End Function
End Class
