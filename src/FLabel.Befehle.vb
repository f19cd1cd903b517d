' Prints labels and score cards from the rows of GridStart. Each job reads the printer and copy
' count from the shared PrintDialog1, marks the rows to print, and then either prints the chosen
' PrintDocument or shows it in FDruckertest's preview, depending on PrinterTrue. Afterwards every
' row is deselected, its last column is set to False, and prüfSelection runs. gesperrt is raised
' while code changes the row selection. Clicks on Picture1 and changes to Check1 redraw the label
' layout.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FLabel
	Inherits System.Windows.Forms.Form

	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents PD_Labels As System.Drawing.Printing.PrintDocument
	Friend WithEvents Tabstrip1 As System.Windows.Forms.TabControl
	Friend WithEvents PD_ScoreLoch As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
	Public WithEvents Command11 As System.Windows.Forms.Button

	''' <summary>
	''' Set to True only while these handlers select or clear grid rows in code, and reset to False
	''' afterwards.
	''' </summary>
	Private gesperrt As Boolean
	Dim MannschaftsNr As Short

	''' <summary>
	''' Reset to zero before each score or label job started from Command6 or Command9.
	''' </summary>
	Private m_CurrentPage As Integer

	Private LaufSc As Short
	''' <summary>
	''' Number of teams counted in the selected rows when score cards are printed by selection. It
	''' stays zero when printing by start order.
	''' </summary>
	Private ScoreTreffer As Short
	''' <summary>
	''' True only when score cards are printed for the selected rows rather than for the whole start
	''' order.
	''' </summary>
	Private ScoreChoose As Boolean


	''' <summary>
	''' Prints labels for every row. It first refuses to print if Zeil or Spalt is zero.
	''' </summary>
	Private Sub Command5_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
		Dim i As Short
		If Zeil = 0 Or Spalt = 0 Then
			Dim antwort As Long = MsgBox(res(473), 64%, res(115))
		Else
			With PrintDialog1
				.AllowSomePages = False
				.AllowSelection = False
				.AllowPrintToFile = False
				.AllowCurrentPage = False
				.ShowHelp = True
				If .ShowDialog() = Windows.Forms.DialogResult.OK Then
					'Drucken
					Refresh()
					PrinterName = .PrinterSettings.PrinterName
					' The copy count is taken from the dialog here and written onto PD_Labels
					' below.
					Dim kopien As Short = .PrinterSettings.Copies
					.Document = PD_Labels
					If .PrinterSettings.IsValid Then
						Command11.PerformClick()
						gesperrt = True
						For i = 0 To GridStart.RowCount - 1
							GridStart.Rows(i).Selected = True
						Next
						gesperrt = False
						' An empty name leaves PD_Labels on the printer it already has.
						If PrinterName = "" Then
						Else
							PD_Labels.PrinterSettings.PrinterName = PrinterName
						End If
						PD_Labels.PrinterSettings.Copies = kopien
						PD_Labels.DocumentName = res(474)
						If PrinterTrue = True Then
							PD_Labels.Print()
						Else
							With FDruckertest
								.PrintPreviewControl1.Document = PD_Labels
								.PrintPreviewControl1.Show()
								.ShowDialog()
							End With
						End If

						' Clears every row and its last cell so the next job starts with nothing
						' marked.
						gesperrt = True
						With Me.GridStart
							Dim rw As DataGridViewRow
							For Each rw In .Rows
								.Rows(rw.Index).Selected = False
								.Rows(rw.Index).Cells(.ColumnCount - 1).Value = False
							Next
						End With
						gesperrt = False
					Else
						MessageBox.Show(res(322))
					End If
				End If
			End With
			prüfSelection()
		End If
	End Sub
	Private Sub Command6_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
		Dim druck As System.Drawing.Printing.PrintDocument
		Dim i, OldScNr As Short
		Dim antwort As Long : Dim prnlist As String
		' Tage.Lochspiel chooses between the hole-play score layout and the normal one.
		druck = IIf(Tage.Lochspiel = True, PD_ScoreLoch, PD_Score)

		ScoreChoose = False
		ScoreTreffer = 0
		' Printing needs Option1 checked or Option2 enabled. Otherwise the res(475) message is
		' shown.
		If Option1.Checked Or Option2.Enabled = True Then 'Score~
			With PrintDialog1
				.AllowSomePages = False
				.AllowSelection = False
				.AllowPrintToFile = False
				.AllowCurrentPage = False
				.PrinterSettings.Copies = 1
				.ShowHelp = True
				If .ShowDialog() = Windows.Forms.DialogResult.OK Then
					PrinterName = .PrinterSettings.PrinterName
					.Document = druck
				Else
					' On cancel, ScoreChoose and ScoreTreffer keep the reset values set above.
					Exit Sub
				End If
			End With
12:			Refresh()


			'nach Startfolge
			If Option1.Checked Then
				Command11.PerformClick()
				gesperrt = True
				For i = 0 To GridStart.RowCount - 1
					GridStart.Rows(i).Selected = True
				Next
				gesperrt = False
			Else
				ScoreChoose = True
				LaufSc = 0
				OldScNr = 0
				' Counts a team only when its number differs from the previous counted one. For
				' example, selected rows with team numbers 3, 3, 5, 3 give ScoreTreffer = 3. Team
				' number 0 is never counted first, because OldScNr starts at 0.
				For i = 0 To GridStart.RowCount - 1
					Dim select1 As Boolean = False
					If GridStart.Rows(i).Selected = True Then select1 = True
					If Not (GridStart.Rows(i).Cells(MannschaftsNr).Value = Nothing) Then
						Dim nr As Short = Val(GridStart.Rows(i).Cells(MannschaftsNr).Value)
						If select1 And OldScNr <> nr Then
							ScoreTreffer = ScoreTreffer + 1
							OldScNr = nr
						End If
					End If
				Next i
			End If

			druck.DocumentName = res(949)
			m_CurrentPage = 0
			' From here on, an error while setting the printer or printing jumps to label 10. The
			' grid is then not cleared.
			On Error GoTo 10 'sub on error
			If PrinterName = "" Then
			Else
				druck.PrinterSettings.PrinterName = PrinterName
			End If
			' Die Ausrichtung der Seite gilt für den ganzen Druck (Mono legt sie beim Druckbeginn fest)
			DruckFormat(druck, RB_A4.Checked)
			If PrinterTrue = True Then
				druck.Print()
			Else
				With FDruckertest
					.PrintPreviewControl1.Document = druck
					.PrintPreviewControl1.Show()
					.ShowDialog()
				End With
			End If
			gesperrt = True
			With GridStart
				Dim rw As DataGridViewRow
				For Each rw In .Rows
					.Rows(rw.Index).Selected = False
					.Rows(rw.Index).Cells(.ColumnCount - 1).Value = False
				Next
			End With
			prüfSelection()
			gesperrt = False
			Exit Sub
10:			antwort = MsgBox(res(322), 16%, "Master of Tournaments©")
		Else
			antwort = MsgBox(res(475), 64%, prnlist)
		End If
	End Sub
	''' <summary>
	''' Selects every row without raising gesperrt.
	''' </summary>
	Sub ReinigeGitter()
		Dim i As Short
		For i = 0 To GridStart.RowCount - 1
			GridStart.Rows(i).Selected = True
		Next
	End Sub


	''' <summary>
	''' Prints labels without selecting all rows first, so only the current selection is used.
	''' </summary>
	Private Sub Command9_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command9.Click
		Dim antwort As Long
		If Zeil = 0 Or Spalt = 0 Then
			antwort = MsgBox(res(473), 64%, res(115))
			Tabstrip1.TabPages(0).Show()
			Exit Sub
		End If
		With PrintDialog1
			.AllowSomePages = False
			.AllowSelection = False
			.AllowPrintToFile = False
			.AllowCurrentPage = False
			.ShowHelp = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				'Drucken
				PrinterName = .PrinterSettings.PrinterName
				Dim kopien As Short = .PrinterSettings.Copies
				.Document = PD_Labels
				If .PrinterSettings.IsValid Then
					PD_Labels.DocumentName = res(950)
					m_CurrentPage = 0
					' The handler stays active through the grid clearing below.
					On Error GoTo 10 'sub on error
					If PrinterName = "" Then
					Else
						PD_Labels.PrinterSettings.PrinterName = PrinterName
					End If
					PD_Labels.PrinterSettings.Copies = kopien
					If PrinterTrue = True Then
						PD_Labels.Print()
					Else
						With FDruckertest
							.PrintPreviewControl1.Document = PD_Labels
							.PrintPreviewControl1.Show()
							.ShowDialog()
						End With
					End If
				End If
			End If
		End With

		' This also runs when the dialog is cancelled or the settings are invalid, so the
		' selection is always cleared.
		gesperrt = True
		With GridStart
			Dim rw As DataGridViewRow
			For Each rw In .Rows
				.Rows(rw.Index).Selected = False
				.Rows(rw.Index).Cells(.ColumnCount - 1).Value = False
			Next
		End With
		prüfSelection()
		gesperrt = False
		Exit Sub
10:		antwort = MsgBox(res(322), 16%, "Master of Tournaments©")
	End Sub

	''' <summary>
	''' Stores the click position in Picture1Clickx and Picture1Clicky before redrawing, so
	''' ZeichneLabels can use it.
	''' </summary>
	Private Sub Picture1_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
		Picture1Clickx = e.X
		Picture1Clicky = e.Y
		ZeichneLabels()
	End Sub

	Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
		' A checked box draws the grey view. Unchecking it redraws the labels.
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then ZeichneGrau() Else ZeichneLabels()
	End Sub



End Class
