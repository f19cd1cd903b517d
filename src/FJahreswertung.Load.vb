' Prepares the yearly-ranking form when it loads. It copies FRunden's option states into fields
' and reads the date file to find the tournament record that goes into Tage, and that record's
' Mannschaft and Turnierart values steer most later choices. It fills the combos and lists through
' the shared command and dataReader, then builds a strip of green framing labels with text labels
' above Grid1. It sets up the grid columns through ModDgv and sets Combo1's index as the last
' step.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Partial Friend Class FJahreswertung
	Inherits System.Windows.Forms.Form

	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
	Public WithEvents _Mnu_11_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Mnu_11_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Mnu_11_4 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Mnu_Darstellung As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Mnu_DVerkürzt As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList

	''' <summary>
	''' Copy of FRunden.Option1 taken at load; it picks the Datum or KopyDat file for DatumFile.
	''' </summary>
	Private Option1_Checked As Boolean
	
	''' <summary>
	''' Stech0 to Stech2 hold copies of FRunden's radio buttons, so later reads do not depend on
	''' FRunden staying open.
	''' </summary>
	Private Stech0_Checked As Boolean
	Private Stech1_Checked As Boolean
	Private Stech2_Checked As Boolean
	
	' Verhindert das mehrfache Auslösen des Click-Events bei
	' Combo-Listenwechsel
	
	Private Frm As System.Windows.Forms.Form
	
	''' <summary>
	''' Index given to Combo1 at the end of Load: 1 when Turnierart is 0, otherwise 0, then
	''' overridden by the team and Turnierart 2/6 rules.
	''' </summary>
	Private ComboListIndex As Short
	
	''' <summary>
	''' Client height left below the label strip, after subtracting the status bar and one pixel.
	''' </summary>
	Private GridHeight As Long
	Private toolStripButton1 As New ToolStripButton
	Private toolStripButton2 As New ToolStripButton
	''' <summary>
	''' Indexes 0, 2 and 4 are green panels; 1 and 3 are two-pixel white dividers between them.
	''' </summary>
	Private LabelF(4) As System.Windows.Forms.Label
	
	Private Sub FJahreswertung_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim T As Integer
		Dim Stich As String
		Dim tD As DatumTyp
		Dim g As System.Drawing.Graphics
		Dim F2 As System.Drawing.Font
		Dim Label As System.Drawing.SizeF
		Dim Alpha As String
		Dim Gridlinkes As Short
		Dim lhe As Short
		Dim jöe As Short
		Dim i As Short
		Dim Anzahl As Long
		Dim Zusatz As String


		F2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Comb = True
		' Vorbesetzen der Labels und Menüs		
		_Label1_1.Text = res("151") & ":"
		_Label1_6.Text = res("165") & ":"
		_Label1_3.Text = res("145") & ":"
		
		Mnu_10.Text = res("520") 'Einzelwertung
		_Mnu_11_1.Text = res("188") 'Damen
		_Mnu_11_2.Text = res("187") 'Junioren
		_Mnu_11_4.Text = res("2") ' Alle
		Mnu_20.Text = res("521") 'Absteigend
		Mnu_21.Text = res("522") 'Aufsteigend
		Mnu_22.Text = res("523") 'Unentschieden
		Mnu_30.Text = res("307") 'Anzeige-Sortierung
		Mnu_Darstellung.Text = res(1141) 'Anzeige-Format
		Mnu_DVollständig.Text = res(1142) 'vollständig
		Mnu_DVerkürzt.Text = res(1143) 'verkürzt
		Button1.Text = res("924")
		
		Gitter = Grid1
		
		' Frm keeps FRunden so it can be hidden below; the copied states stay fixed even if
		' FRunden changes later.
		Frm = FRunden
		Option1_Checked = FRunden.Option1.Checked
		Option2_Checked = FRunden.Option2.Checked
		Option3_Checked = FRunden.Option3.Checked
		Option4_Checked = FRunden.Option4.Checked
		Check1_CheckState = FRunden.Check1.CheckState()
		CheckEclectic_CheckState = FRunden.CheckEclectic.CheckState()
		Stech0_Checked = FRunden.Stech0.Checked
		Stech1_Checked = FRunden.Stech1.Checked
		Stech2_Checked = FRunden.Stech2.Checked
		GridTurnier_RowCount = FRunden.GridTurnier.RowCount
		' Slot 3 gets a fresh item, so the loop below finds no empty entry.
		Mnu_11(1) = _Mnu_11_1
		Mnu_11(2) = _Mnu_11_2
		Mnu_11(3) = New System.Windows.Forms.ToolStripMenuItem
		Mnu_11(4) = _Mnu_11_4
		
		' Each Tag holds the item's index 1–4, so the shared Mnu_11_Click handler can tell which
		' item raised it.
		For i = 1 To 4
			With Mnu_11(i)
				.Tag = i
				AddHandler .Click, AddressOf Mnu_11_Click
			End With
		Next i
		
		
		' Random-access records of Len(Tage) bytes, numbered from 1; LOF/Len is the record count,
		' so a 1000-byte file with 100-byte records gives T = 1 to 10.
		FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Tage))
		With FRunden 'GridTurnier
			' Records dated "00.00.00" are skipped. With Option2, the match for each selected
			' GridTurnier row (column 4) is read in turn, so the last selected row wins. If
			' nothing matches, Tage keeps the last record read; if the file is empty, it is left
			' unchanged.
			If Option2_Checked Then
				For i = 0 To .GridTurnier.RowCount - 1
					If .GridTurnier.Rows(i).Selected() Then
						For T = 1 To LOF(1) / Len(Tage)
							
							FileGet(1, Tage, T)
							
							If Tage.Datum <> "00.00.00" And Tage.TurnierNr = CDbl(.GridTurnier.Rows(i).Cells(4).Value) Then Exit For
						Next 
					End If
				Next i
			Else
				For T = 1 To LOF(1) / Len(Tage)
					FileGet(1, Tage, T)
					If Tage.Datum <> "00.00.00" Then Exit For
				Next 
			End If
		End With
		FileClose(1)
		
		Me.Height = FormMaxHöhe() - 10
		
		' FRunden is hidden except for a team event shown as a team ranking.
		If Not MannschaftTeam(Tage.Mannschaft) Or Einzelwertung Then
			FStart.TopMost = False
			Frm.Hide()
		End If
		' The display-format menu is offered only for team events.
		Mnu_Darstellung.Visible = IIf(MannschaftTeam(Tage.Mannschaft), True, False)
		
		' Combofeld Geschlecht beschicken
		With ComboGeschlecht
			.Items.Add(res("142"))
			.Items.Add(res("143"))
			.Items.Add(res("144"))
			.SelectedIndex = 0
		End With
		ComboGeschlecht.SelectedIndex = 0
		
		' Both branches put res("142") first, and that entry is selected later. Names are trimmed
		' and deduplicated with FindStringExact. For teams, LV_List2 also stores MannNr as the
		' item key.
		If Tage.Mannschaft Then
			Label2.Text = "Teams:"
			ComboClub.Items.Add(res("142"))
			command.CommandText = "SELECT MannName, MannNr FROM Mannschaft WHERE FileNr = " & CStr(Val(File)) & " ORDER BY MannName ASC;"
			dataReader = command.ExecuteReader
			Do While dataReader.Read()
				If ComboClub.FindStringExact(RTrim(dataReader("MannName")), -1) = -1 Then
					ComboClub.Items.Add(RTrim(dataReader("MannName")))
					LV_List2.Items.Add(RTrim(dataReader("MannName")), dataReader("MannNr").ToString)
				End If
			Loop 
			dataReader.Close()
			' For team events, club and gender filtering is locked.
			If MannschaftTeam(Tage.Mannschaft) Then
				ComboClub.Enabled = False
				ComboGeschlecht.Enabled = False
			Else
				ComboClub.Enabled = True
				ComboGeschlecht.Enabled = True
			End If
		Else
			Label2.Text = "Clubs:"
			ComboClub.Items.Add(res("142"))
			' Unlike the team query, this one has no ORDER BY, so clubs appear in the order the
			' reader returns them.
			command.CommandText = "SELECT Club FROM Poolfile WHERE FileNr = " & CStr(Val(File)) & ""
			dataReader = command.ExecuteReader
			Do While dataReader.Read()
				If ComboClub.FindStringExact(RTrim(dataReader("Club")), -1) = -1 Then ComboClub.Items.Add(RTrim(dataReader("Club")))
			Loop
			dataReader.Close()
		End If

		ComboClub.SelectedIndex = 0
		FlagP = 0
		AltKlasse = ""
		NetKlasse = ""
		SpArt = ""
		
		g = Me.CreateGraphics
		HelpContextID = 1210
		
		' The height of "T" in F2 is the line unit used to size LabelF and LabelS.
		Label = g.MeasureString(("T"), F2)
		g.Dispose()
		 
		StatusBar1.Items(1).Text = "DQ: " & res("494") & ", NR: No Return, Ø: " & res("605") & "."
		With Combo1
			.Items.Add(res("58"))
			.Items.Add(res("57"))
		End With
		
		'!! 26.11.2021
		If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then 'JWTAb
			List2.Enabled = Anzahl
			' Team ranking turns off List3 and the descending-order menu.
			List3.Enabled = False
			Mnu_20.Enabled = False
		End If
		With ComboKlasse
			.Items.Add(res("188")) 'Damen
			.Items.Add(res("187")) 'Junioren
			
		End With
		' Index 1 (Junioren) is preselected, and its text becomes the last heading in the column
		' spec below.
		ComboKlasse.SelectedIndex = 1
		'Alter der Spielerinnen anzeigen (für die aktuelle Saison)
		command.CommandText = "SELECT Langform, Klasse FROM StAlter WHERE FileNr = " & CStr(Val(File)) & " and TurnierNr = " & CStr(TurnAktuellNr) & " ORDER BY Altervon ASC;"
		' Age classes of the current tournament fill List2 in Altervon order, with nothing
		' selected.
		dataReader = command.ExecuteReader
		Do While dataReader.Read()
			List2.Items.Add(dataReader("Langform"))
		Loop 
		dataReader.Close()
		List2.SelectedIndex = -1
		' Six blank entries put "Pro" at index 6 of List3.
		For i = 0 To 5
			List3.Items.Add("")
		Next i
		List3.Items.Add("Pro")
		List3.SelectedIndex = -1
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' This must run before the demo check, which disables Toolbar1.Items(1), an item created
		' here.
		Erstelle_ToolBar()
		
		If DemoVers Then
			Mnu_30.Enabled = False
			Toolbar1.Items(1).Enabled = False
		End If
		
		' zu untersuchende Datei festlegen
		DatumFile = IIf(Option1_Checked, "Datum." & File, "KopyDat." & File)
		JahrFile = IIf(MFlag = 0, "Jahr", "Trashneu")

		' CheckState 1 is Checked; only then does the title get the qualification suffix.
		If Check1_CheckState = 1 Then Zusatz = " " & res("604") 'Jahresqualifikation
		Me.Text = "[ " & TurnierName() & " ] " & res("570") & Zusatz

		For i = 0 To 4
			LabelF(i) = New System.Windows.Forms.Label
			With LabelF(i)
				.Parent = Me
				.AutoSize = False
				.Visible = True
				.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 255, 192))
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.Size = New System.Drawing.Size(51, 17)
				.Top = Toolbar1.Top + Toolbar1.Height
				' This overrides the 17 set by Size; a 13-pixel line gives 2.5*13+2 = 34.5, stored
				' as a whole pixel height.
				.Height = 2.5 * Label.Height + 2
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
				.BringToFront()
			End With
		Next i

		' Panels sit end to end: LabelF(0) spans 5–235, divider 1 starts at 236, LabelF(2) at 238
		' and runs 250 wide, divider 3 starts at 488 and LabelF(4) at 490.
		With LabelF(0)
			.Left = 5
			.Width = 231
		End With
		With LabelF(2)
			.Left = LabelF(0).Left + LabelF(0).Width + 2
			.Width = 250
		End With

		For i = 1 To 3 Step 2
			With LabelF(i)
				.Left = LabelF(i - 1).Left + LabelF(i - 1).Width
				.Width = 2
				.BackColor = System.Drawing.Color.White
			End With
		Next i

		' Grid1's width has to be set here because LabelF(4) below stretches to the grid's right
		' edge plus 3.
		With Grid1
			.Left = 4
			.Width = ComboKlasse.Left - 12
		End With

		With LabelF(4)
			.Left = LabelF(2).Left + LabelF(2).Width + 2
			.Width = Grid1.Width - .Left + 3
		End With
		' Column spec for ModDgv.ErstelleDgv: comma-separated entries of a number, '#', and a
		' heading ending in one digit. The language, the team or individual mode and Turnierart
		' choose the headings.
		If Sprache = "D" Then
			If Tage.Turnierart = 0 Then Stich = "90#StV4" Else Stich = "90#SpVg4"
			If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then
				Alpha = "600#Rang4,2000#Mannschaft1,2000#Spieler1,700#StV4,900#SpVg.4,900#Einzelerg.4,1330#4,"
			ElseIf Einzelwertung Then
				Alpha = "600#Rang4,2550#Spieler1," & Stich & ",550#Rdn.4,3000#Ergebnisse1,1100#" & ComboKlasse.Text & "4,"
			Else
				Alpha = "80#Rang4,270#Spieler1," & Stich & ",80#Rdn.4,315#Ergebnisse1,130#" & ComboKlasse.Text & "4,"
			End If
		Else
			If Tage.Turnierart = 0 Then Stich = "90#EHcp4" Else Stich = "90#Hcp4"
			If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then
				Alpha = "600#Rank4,2000#Team1,2000#Player1,700#EHcp4,900#PHcp.4,900#Single res..4,1330#4,"
			ElseIf Einzelwertung Then
				Alpha = "600#Rank4,2550#Player1," & Stich & ",550#Rds.4,3000#Results1,1100#" & ComboKlasse.Text & "4,"
			Else
				Alpha = "80#Rank4,270#Player1," & Stich & ",80#Rds.4,315#Results1,130#" & ComboKlasse.Text & "4,"
			End If
		End If
		ModDgv.ErstelleDgv(Grid1, CShort(Grid1.Width), Alpha, False)
		With Grid1
			.Left = 4
			.Top = LabelF(0).Top + LabelF(0).Height + 1
			' After ErstelleDgv the grid is forced to 13 columns with no rows; Grid2 copies that
			' column count.
			.ColumnCount = 13
			.Columns(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.GradientActiveCaption
			.Columns(0).DefaultCellStyle.ForeColor = System.Drawing.SystemColors.WindowText
			.RowCount = 0
			.Top = LabelF(0).Top + LabelF(0).Height + 1
			GridHeight = Me.ClientRectangle.Height - .Top - StatusBar1.Height - 1
			.Height = GridHeight
			' Both grids paint through ModDgv.CellPainting with their own array, arrG1 or arrG2.
			AddHandler .CellPainting, AddressOf dgvCp1
		End With

		With Grid2
			.ColumnCount = Grid1.ColumnCount
			AddHandler .CellPainting, AddressOf dgvCp2
		End With

		' Two text lines sit on each panel: LabelS(0)/(1) on LabelF(0), (2)/(3) on LabelF(2),
		' (4)/(5) on LabelF(4). The top lines are 3 pixels below the panel top, and the bottom
		' lines are one line height plus 2 above the panel bottom.
		For i = 0 To 5
			LabelS(i) = New System.Windows.Forms.Label
			With LabelS(i)
				.Parent = Me
				.AutoSize = True
				.Visible = True
				.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 255, 192))
				.Cursor = System.Windows.Forms.Cursors.Default
				.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
				.ForeColor = System.Drawing.Color.Black
				.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
				.RightToLeft = System.Windows.Forms.RightToLeft.No
				.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
				.BringToFront()
			End With
		Next i

		jöe = 2
		lhe = 2
		Gridlinkes = Grid1.Left + jöe

		With LabelS(0)
			.Left = LabelF(0).Left + 1
			.Top = LabelF(0).Top + 3
			.AutoSize = False
			.Width = LabelF(0).Width - 2
			.Text = TurnierName()
			.BringToFront()
		End With
		With LabelS(1)
			.Left = LabelF(0).Left + 1
			.Top = LabelF(0).Top + LabelF(0).Height - Label.Height - 2
			.AutoSize = False
			.Width = LabelF(0).Width - 2
			.Height = Label.Height
			.BringToFront()
		End With
		With LabelS(2)
			.Left = LabelF(2).Left + 1
			.Top = LabelS(0).Top
			.Height = Label.Height
		End With
		With LabelS(3)
			.Left = LabelF(2).Left + 1
			.Top = LabelF(1).Top + LabelF(0).Height - Label.Height - 2
			.Height = Label.Height
		End With
		With LabelS(4)
			.Left = LabelF(4).Left + 1
			.Top = LabelS(0).Top
			.AutoSize = False
			.Width = LabelF(4).Width - 2
			.Height = Label.Height
		End With
		With LabelS(5)
			.AutoSize = False
			.Left = LabelF(4).Left + 1
			.Top = LabelF(1).Top + LabelF(0).Height - Label.Height - 2
			.Width = LabelF(4).Width - 2
			.Height = Label.Height
		End With

		CenterF(Me, False)
		
		If Tage.Turnierart = 0 Then
			ComboListIndex = 1
		Else
			ComboListIndex = 0
		End If
		
		' Team_Einzel decides whether the score-type choice in Combo1 is shown.
		If Team_Einzel(Tage.Turnierart) Then
			Me.Combo1.Visible = True
		Else
			Me.Combo1.Visible = False
		End If
		' When Tage is a team record but TageMannschaft is not set, TurnierartM overrides the
		' choice based on Tage.
		If Tage.Mannschaft And Not TageMannschaft Then
			If Team_Einzel(TurnierartM) Then
				ComboListIndex = 0
				Me.Combo1.Visible = True
			Else
				If TurnierartM = 0 Then
					ComboListIndex = 1
				Else
					ComboListIndex = 0
				End If
				Me.Combo1.Visible = False
			End If
		End If
		
		' Types 2 and 6 with qualification or eclectic checked always use index 1 and hide Combo1,
		' whatever was decided above.
		Select Case Tage.Turnierart
			Case 2, 6
				If Me.Check1_CheckState = 1 Or Me.CheckEclectic_CheckState = 1 Then
					ComboListIndex = 1
					Me.Combo1.Visible = False
				End If
		End Select
		With Button1
			' Centers the button on the grid; a grid at 4 with width 600 and a 100-wide button
			' gives left 254.
			.Left = CDbl(Grid1.Left) + ((Grid1.Width) - CDbl(.Width)) / 2
			.Top = CDbl(Grid1.Top) + ((Grid1.Height) - .Height) / 2
		End With
		' Set last, so anything its change raises finds the grid and labels already built.
		Combo1.SelectedIndex = ComboListIndex
	End Sub
	
	Private Sub dgvCp1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
		ModDgv.CellPainting(Grid1, e, arrG1)
	End Sub
	
	Private Sub dgvCp2(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
		ModDgv.CellPainting(Grid2, e, arrG2)
	End Sub

	''' <summary>
	''' Items get Tags "1" and "2" and ImageList1 images 0 and 1, in the order they are added.
	''' </summary>
	Private Sub Erstelle_ToolBar()
		' Symbolleiste füllen
		With Toolbar1
			.ImageList = ImageList1
			.Items.AddRange(New System.Windows.Forms.ToolStripItem() {toolStripButton1, toolStripButton2})

			With .Items(0)
				.Tag = "1"
				.Image = ImageList1.Images(0)
				.ToolTipText = res("628")
				.DisplayStyle = ToolStripItemDisplayStyle.Image
			End With

			With .Items(1)
				.Tag = "2"
				.Image = ImageList1.Images(1)
				.ToolTipText = res("513")
				.DisplayStyle = ToolStripItemDisplayStyle.Image
			End With

		End With
	End Sub
End Class
