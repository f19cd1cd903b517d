Partial Class FLabel
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Draws one print line of several texts. SO holds texts each ended by "#", and XPosi holds x
	''' offsets each ended by ",". They are paired by index, and each offset is measured from L_Sc,
	''' so that field must be set first, as ZeichneAnalyse does. Text after the last "#" and an
	''' offset without a closing "," are dropped. The arrays are used from index 1, so at most 15
	''' pairs fit. Farbe -1 gives a black brush; any other value goes through ColorFore_B. An
	''' Ausrichtung other than "L", "M" or "R" draws nothing.
	''' </summary>
	Public Sub DZeile(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef Y As Single, ByRef SO As String, ByRef XPosi As String, ByRef Ausrichtung As String, Optional ByRef Fett As Boolean = False, Optional ByRef Farbe As Short = - 1)
		Dim HKZZeichen(15) As String
		Dim PX(15) As Single
		Dim I, T, Start, Pos As Short
		Dim Drawfont, DrawfontB, DrawfontF As Font
		Dim Drawbrush As System.Drawing.Brush
		Drawfont = New Font("Arial", Fontsize)
		DrawfontB = New Font("Arial", Fontsize, FontStyle.Bold)

		Dim L_Size As SizeF : L_Size = New SizeF
		If Farbe = - 1 Then
			Drawbrush = Brushes.Black
		Else
			Drawbrush = ColorFore_B(Farbe)
		End If
		If Fett = True Then DrawfontF = DrawfontB Else DrawfontF = Drawfont
		Start = 1
		T = 0
		Do 
			Pos = InStr(Start, SO, "#")
			If Pos = 0 Then Exit Do
			T = T + 1
			HKZZeichen(T) = Mid(SO, Start, Pos - Start)
			Start = Pos + 1
		Loop 
		' T is reset here, so the drawing loops run once per parsed offset, not once per text;
		' both lists need the same number of entries.
		Start = 1
		T = 0
		Do 
			Pos = InStr(Start, XPosi, ",")
			If Pos = 0 Then Exit Do
			T = T + 1
			' Val reads the leading number, so "68.5" gives 68.5 and an empty piece gives 0.
			PX(T) = Val(Mid(XPosi, Start, Pos - Start))
			Start = Pos + 1
		Loop 

		' Y is used as given for every text. Only x changes with the alignment: "L" puts the
		' text's left edge at the offset, "M" its centre, and "R" its right edge.
		Select Case Ausrichtung
			Case "L"
				For I = 1 To T
					DruckText(ev.Graphics, HKZZeichen(I), DrawfontF, Drawbrush, New PointF(PX(I) + L_Sc, Y))
				Next 
			Case "M"
				For I = 1 To T
					' The text is measured in the same font it is drawn in. Half the width is then
					' subtracted: a 20 mm wide "Par" at offset 18.5 starts at L_Sc + 8.5.
					L_Size = DruckMass(ev.Graphics, HKZZeichen(I), DrawfontF)
					DruckText(ev.Graphics, HKZZeichen(I), DrawfontF, Drawbrush, New PointF(PX(I) + L_Sc - L_Size.Width / 2, Y))
				Next 
			Case "R"
				For I = 1 To T
					L_Size = DruckMass(ev.Graphics, HKZZeichen(I), DrawfontF)
					DruckText(ev.Graphics, HKZZeichen(I), DrawfontF, Drawbrush, New PointF(PX(I) + L_Sc - L_Size.Width, Y))
				Next 
		End Select

		' Only the two fonts created here are disposed. The brush is either the shared
		' Brushes.Black or comes from ColorFore_B.
		Drawfont.Dispose()
		DrawfontB.Dispose()
	End Sub

	''' <summary>
	''' Saves the TextScorekarte text as the Zusatz of the current file and tournament. A probe
	''' query decides between insert and update, so each FileNr/TurnierNr pair gets at most one row
	''' from here. The form then closes.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Dim dm As New Dateienmanager
		command.CommandText = "SELECT Zusatz FROM Scorekarte WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnAktuellNr) & ""
		Dim K_Neu As Boolean
		dataReader = command.ExecuteReader
		If dataReader.HasRows = False Then
			K_Neu = True
		End If
		' The reader is closed before the same command object runs the write.
		dataReader.Close()
		If K_Neu = True Then
			command.CommandText = "Insert INTO ScoreKarte (FileNr, TurnierNr, Zusatz) VALUES (" & Val(File) & ", " & CStr(TurnAktuellNr) & ", '" & RTrim(dm.WandleName(TextScorekarte.Text)) & "')"
		Else
			command.CommandText = "Update Scorekarte set Zusatz = '" & RTrim(dm.WandleName(TextScorekarte.Text)) & "' WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnAktuellNr) & ""
		End If
		command.ExecuteNonQuery()

		FStart.TopMost = False
		FStartliste.Dispose()
		Me.Close()
	End Sub

	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' HelpContextID is set to 1060 during Load.
		WinHelp(Me, HelpContextID)
	End Sub

	Private Sub FLabel_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

	''' <summary>
	''' Tag "E" selects a reduced mode that only prints the capture sheet. Any other Tag runs the
	''' full setup: texts through res, tournament data from Datum.dat, the colour option, spinner
	''' ranges, the label list, a default label layout and the stored Zusatz text.
	''' </summary>
	Private Sub FLabel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim SEinstellung As PlatzZuordnungsTyp
		Dim D_Daten As DatumTyp
		Dim HSE As PlatzZuordnungsTyp
		Dim I As Short
		Dim FNr As Integer
		Dim K_Satz As ValueType

        If Me.Tag <> "E" Then

            ' Höhe des Formulars hier ändern
            Me.Height = FormMaxHöhe() - 10

            Me.Text = res("449")
            Me.TabPage1.Text = res("450")
            Me.TabPage2.Text = res("451")
            Me._Label1_7.Text = res("452")
            Me.Label2.Text = res("453")
            Me._Label1_4.Text = res("454")
            Me._Label1_3.Text = res("455")
            Me._Label1_1.Text = res("456")
            Me.Check1.Text = res("457")
            Me.CheckStriche.Text = res("1071")
            Me.CheckFarbe.Text = res("1049")
            Me._Label1_5.Text = res("458")
            Me.Label3.Text = res("459")
            Me._Label1_0.Text = res("460")
            Me.Button1.Text = res("1038")
            Me.Frame3.Text = res("450")
            Me.Command1.Text = res("461")
            Me.GroupBox1.Text = res("462")
            Me.Button3.Text = res("463")
            Me.Button2.Text = res("464")
            Me.Command5.Text = res("465")
            Me.Command9.Text = res("466")
            Me.Command4.Text = res("20")
            Me.Command2.Text = res("2")
            Me._Label1_8.Text = res("452")
            Me.Command11.Text = res("461")
            Me.Command6.Text = res("451")
            Me.Option1.Text = res("467")
            Me.Option2.Text = res("468")
            Me.Check2.Text = res("469")
            Me.RB_A4.Text = res("470")
            Me.RB_A5.Text = res("471")
            Me.Label5.Text = res("1023")
            Me.CheckZähler.Text = res("1052")

            ' RichteAus runs after the form height is set, because it positions the controls from
            ' the client height.
            RichteAus()

            If DemoVers = True Then
                Command5.Enabled = False
                Command9.Enabled = False
                Command6.Enabled = False
            End If
            If Sprache = "E" Then CheckStriche.Checked = True

            HelpContextID = 1060
            Druck_Scorekarte = False

            ' Die Tage holen
            FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
            K_Satz = Tage
            FileGet(1, K_Satz, 1)
            Tage = K_Satz

            FileClose(1)

            CheckZähler.Visible = False
            ' The counter option is shown, and checked, only when Turnierart is 0.
            If Tage.Turnierart = 0 Then
                CheckZähler.Visible = True
                CheckZähler.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            ' CheckFarbe starts disabled. It is turned on only if some PlatzOrd.dat record has
            ' Laenge(0) > 0. An empty file leaves it off, and a later empty record never turns it
            ' off again.
            With CheckFarbe
                .Enabled = False
                .CheckState = System.Windows.Forms.CheckState.Unchecked
            End With

            FNr = FreeFile()
            ' NUR Farbe aktivieren, wenn es entsprechende Reihenfolgen gibt     Mod K5
            FileOpen(FNr, "PlatzOrd.dat", OpenMode.Random, , , Len(SEinstellung))

            ' The record count is the file length divided by the record length. Example: 600 bytes
            ' with records of 200 bytes gives records 1 to 3.
            For I = 1 To CShort(LOF(FNr) / Len(SEinstellung))
                K_Satz = SEinstellung
                FileGet(FNr, K_Satz, I)
                SEinstellung = K_Satz
                If SEinstellung.Laenge(0) > 0 Then
                    With CheckFarbe
                        .Enabled = True
                        .CheckState = System.Windows.Forms.CheckState.Checked
                    End With
                End If
            Next I
            FileClose(FNr)

            Label8.Text = res("472")


            ' In Lochspiel the count is fixed at 2. ZeichneAnalyse later uses this value to choose
            ' a 12 pt name font for 2 or fewer players and 10 pt otherwise.
            Teilnehmer = IIf(Tage.Lochspiel = True, 2, Tage.Teilnehmer)

            ErstelleGrid()

            Dim srcPicture As Object = Me.Picture1
            ' Erst stays True until Timer1 first ticks. While it is set, the spinner handlers do
            ' not redraw or reset the selection.
            Erst = True
            LabelTreffer = False
            CenterF(Me, False)

            ' The spinners are read-only, so their values change only through the arrows and stay
            ' within these ranges. The margin values step by 0.25 with two decimals.
            With SpinnZeile
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                .Minimum = 1
                .Maximum = 20 '8~ neu, grösser für Lochspiel
            End With
            With SpinnSpalte
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                .Minimum = 1
                .Maximum = 6 '3~ neu, grösser für Lochspiel
            End With
            With SpinnOben
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                .Minimum = 0
                .Maximum = 50
                .DecimalPlaces = 2
                .Increment = 0.25
            End With
            With SpinnRechts
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                .Minimum = 0
                .Maximum = 20
                .DecimalPlaces = 2
                .Increment = 0.25
            End With
            With SpinnZwischen
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Window
                .Minimum = 0
                .Maximum = 20
                .DecimalPlaces = 2
                .Increment = 0.25
            End With

            HoleLabel()

            ' Defaultlabel einsetzen
            If Tage.Lochspiel = True Then
                Label_SingleLoch()
                Tabstrip1.TabPages.Remove(TabPage1)
                ' Die Scorekartenseite ist nun die erste: gezeigt und mit dem Gitter eingerichtet (Mono zeigt sie nach dem Entfernen nicht)
                TabPage2.Show() : Tabstrip1_SelectedIndexChanged(Tabstrip1, EventArgs.Empty)
                MannschaftsNr = 6
            Else
                Label_Single()
                MannschaftsNr = 8
            End If

            Tabstrip1.TabPages.Remove(TabPage3)

            ' If several rows match, the last one read ends up in the text box.
            command.CommandText = "SELECT Zusatz FROM Scorekarte WHERE FileNr = " & Val(File) & " and TurnierNr = " & CStr(TurnAktuellNr)
            dataReader = command.ExecuteReader()
            While dataReader.Read()
                TextScorekarte.Text = RTrim(dataReader.Item("Zusatz"))
            End While
            dataReader.Close()

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Index 0 is the first page still present after the removals above.
            Tabstrip1.SelectedIndex = 0
            SpaltenUnsichtbar(GridStart, 0, 0)

        Else

            Command4.Visible = False
            Me.Text = "Erfassungsbogen drucken"
            CenterF(Me, False)
            Tabstrip1.SelectedIndex = 2
            ' TabstripStop is raised only while pages are removed and is cleared afterwards.
            TabstripStop = True
            Tabstrip1.TabPages.Remove(TabPage1)
            Tabstrip1.TabPages.Remove(TabPage2)

            TabstripStop = False

            Me.Icon = Nothing
        End If

	End Sub
    ''' <summary>
    ''' Makes sure Labeldat has at least one row by inserting 'Standard' with 9 rows and 3 columns
    ''' into an empty table. It then lists all names sorted by name and selects the row whose Aktiv
    ''' flag is set. If no row is flagged, index 0 is chosen; if several are flagged, the last one
    ''' in name order wins.
    ''' </summary>
    Sub HoleLabel()

        Dim HPos As Integer = 0
        Dim xy As Integer
        Dim OK As Boolean

        ComboBox1.Items.Clear()
        command.CommandText = "SELECT * FROM Labeldat"
        dataReader = command.ExecuteReader
        If dataReader.HasRows = False Then
            OK = True
        End If
        dataReader.Close()
        If OK = True Then
            command.CommandText = "Insert INTO Labeldat (Zeilen, Spalten, Zwischen, Rechts, Oben, KorOben, KorRechts, LetzteReihe, LabelName) VALUES (9, 3, 0, 0, 0, 0, 0, false, 'Standard')"
            command.ExecuteNonQuery()
        End If
        command.CommandText = "SELECT * FROM Labeldat ORDER BY LabelName ASC"
        dataReader = command.ExecuteReader()
        While dataReader.Read()
            xy = ComboBox1.Items.Add(RTrim(dataReader.Item("LabelName")))
            If dataReader.Item("Aktiv") = True Then
                HPos = xy
            End If
        End While
        dataReader.Close()

        ComboBox1.SelectedIndex = HPos

    End Sub

    ''' <summary>
    ''' Lays the controls out from the bottom up: buttons 5 px above the client bottom, the tab
    ''' strip above them, frames at the bottom of its display area, and the grid above Frame1. Each
    ''' position reads ones set earlier, so the statement order matters.
    ''' </summary>
    Public Sub RichteAus()

        Command2.Top = Me.ClientRectangle.Height - Command2.Height - 5
        Command4.Top = Command2.Top
        With Tabstrip1
            .Height = Command2.Top - .Top - 5
        End With
        With Frame1
            .Top = Tabstrip1.DisplayRectangle.Height - .Height - 5
        End With
        GroupBox1.Top = Frame1.Top
        With GridStart
            .Height = Frame1.Top - .Top - 5
        End With
        Command1.Top = Frame1.Top + 4
        Frame3.Top = Frame1.Top + Frame1.Height - Frame3.Height
        With Frame5
            .Top = Tabstrip1.DisplayRectangle.Height - .Height - 5
        End With

        GroupBox1.Top = Frame3.Top - GroupBox1.Height - 5
        Command11.Top = Frame5.Top + 4
        Label5.Top = Command11.Top + Command11.Height + 5
        TextScorekarte.Top = Label5.Top + Label5.Height + 2
        Label8.Top = TextScorekarte.Top + TextScorekarte.Height + 15

    End Sub

	''' <summary>
	''' Redraws the label preview and finds the first label rectangle containing the click. That
	''' label is filled with QBColor 12 and outlined, and its row and column go into Zeil and Spalt.
	''' A miss leaves Zeil and Spalt at 0 and does not change LabelTreffer.
	''' </summary>
	Public Sub Label_Click(ByRef X As Single, ByRef Y As Single)

		Dim I As Short
		Dim Pen_Backcolor As New System.Drawing.Pen(System.Drawing.SystemColors.Control)
		Dim Brush_Highlight As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(12)))
		Dim Picture1_Graph As System.Drawing.Graphics

		ZeichneLabels()

		Picture1_Graph = Me.Picture1.CreateGraphics()
		Zeil = 0
		Spalt = 0
		For I = 1 To LabelZahl
			If (X >= XWerte(I) And X <= XWerte(I) + XSpalte) AndAlso (Y >= YWerte(I) And Y <= YWerte(I) + XZHoehe) Then

				' With Check1 set, the last SpinnSpalte labels cannot be picked. Example: 27
				' labels in 3 columns rejects labels 25 to 27.
				If Check1.CheckState = System.Windows.Forms.CheckState.Checked And I >= LabelZahl - SpinnSpalte.Value + 1 Then
					Exit For
				End If

				Picture1_Graph.FillRectangle(Brush_Highlight, XWerte(I), YWerte(I), XSpalte, XZHoehe)
				Picture1_Graph.DrawRectangle(Pen_Backcolor, New Rectangle(XWerte(I), YWerte(I), XSpalte, XZHoehe))
				Zeil = XZeil(I)
				Spalt = XSpalt(I)
				LabelTreffer = True
				Exit For
			End If
		Next 

		Picture1_Graph.Dispose()
		Pen_Backcolor.Dispose()
		Brush_Highlight.Dispose()
	End Sub
	''' <summary>
	''' Counts the labels from the selected start label to the end of the sheet, with Zeil and Spalt
	''' counted from 1. Example: 9 rows, 3 columns, Zeil 2 and Spalt 3 give (9-2)*3 + 3 - 3 + 1 =
	''' 22. With Check1 set, the last row is removed, giving 19.
	''' </summary>
	Function MaxLabels() As Short
		' ermittelt, wieviele Labels schon vorhanden sind
		Dim M_Zeilen, M_Spalten As Short

		M_Zeilen = System.Convert.ToInt16(SpinnZeile.Value)
		M_Spalten = System.Convert.ToInt16(SpinnSpalte.Value)
		MaxLabels = (M_Zeilen - Zeil) * M_Spalten + M_Spalten - Spalt + 1
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then MaxLabels = MaxLabels - M_Spalten
	End Function
	''' <summary>
	''' Prints the label grid outlines. Both side margins and both top/bottom margins take the
	''' spinner values. Example: width 210, side 5, gap 2 and 3 columns give (210 - 10 - 4) / 3 =
	''' 65.33 per label; height 297, top 10 and 9 rows give 277 / 9 = 30.78.
	''' </summary>
	Public Sub ZeichneLabelsD(ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
		Dim p As New System.Drawing.Pen(System.Drawing.Color.Black, 0.1)
		Dim PosX As Double
		Dim PosY As Double
		Dim PaperRandx, PaperRandy, PaperHeight, PaperWidth As Short

		Dim LabelBreite, LabelHoehe As Single
		Dim OberRand, LinkeRand, ZwischenRand As Single

		' The page size is scaled with Zoll100toMM and stored in Short variables, which rounds it
		' to whole units.
		PaperHeight = ev.PageBounds.Height * Zoll100toMM
		PaperWidth = ev.PageBounds.Width * Zoll100toMM

		OberRand = System.Convert.ToSingle(SpinnOben.Value)
		LinkeRand = System.Convert.ToSingle(SpinnRechts.Value)
		ZwischenRand = System.Convert.ToSingle(SpinnZwischen.Value)

		LabelBreite = CSng((PaperWidth - (2 * LinkeRand) - (ZwischenRand * (SpinnSpalte.Value - 1))) / SpinnSpalte.Value)
		LabelHoehe = CSng((PaperHeight - (2 * OberRand)) / SpinnZeile.Value)

		' Rows count from 0 and columns from 1, so the first label sits exactly at the two
		' margins. Rectangle takes integer values, so each outline is rounded.
		For PaperRandy = 0 To System.Convert.ToInt16(SpinnZeile.Value - 1)
			For PaperRandx = 1 To System.Convert.ToInt16(SpinnSpalte.Value)
				PosX = LinkeRand + (LabelBreite * (PaperRandx - 1)) + (ZwischenRand * (PaperRandx - 1))
				PosY = OberRand + (LabelHoehe * PaperRandy)
				ev.Graphics.DrawRectangle(p, New Rectangle(PosX, PosY, LabelBreite, LabelHoehe))
			Next PaperRandx

		Next PaperRandy

		p.Dispose()
	End Sub
	''' <summary>
	''' Stops itself, so it acts once per Timer1.Start. On that tick it clears Erst, which lets the
	''' spinner handlers work. It then redraws the preview and highlights again the label stored in
	''' Zeil/Spalt, if one was picked.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Dim Pen_Backcolor As New System.Drawing.Pen(System.Drawing.SystemColors.Control)
		Dim Brush_Highlight As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(QBColor(12)))
		Dim Picture1_Graph As System.Drawing.Graphics
		Dim I As Short
		Timer1.Stop()
		If Erst = True Then
			Erst = False
			ZeichneLabels()
			Picture1_Graph = Me.Picture1.CreateGraphics()
			If LabelTreffer = True Then
				For I = 1 To LabelZahl
					If XZeil(I) = Zeil And Spalt = XSpalt(I) Then
						Picture1_Graph.FillRectangle(Brush_Highlight, XWerte(I), YWerte(I), XSpalte, XZHoehe)
						Picture1_Graph.DrawRectangle(Pen_Backcolor, New Rectangle(XWerte(I), YWerte(I), XSpalte, XZHoehe))
					End If
				Next 
			End If
			Picture1_Graph.Dispose()
		End If
		Pen_Backcolor.Dispose()
		Brush_Highlight.Dispose()

	End Sub
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Timer2.Stop()
		If Erst = True Then
			Erst = False
		End If
	End Sub
	''' <summary>
	''' After any layout change the old row and column may no longer exist. The click point is set
	''' to -1, the preview redrawn and the selection dropped. The other four spinner handlers do the
	''' same.
	''' </summary>
	Private Sub SpinnOben_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinnOben.ValueChanged

		If Erst = False Then
			Picture1Clickx = -1
			Picture1Clicky = -1
			ZeichneLabels()
			Zeil = 0
			Spalt = 0
			LabelTreffer = False
		End If

	End Sub
	Private Sub SpinnRechts_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinnRechts.ValueChanged
		If Erst = False Then
			Picture1Clickx = -1
			Picture1Clicky = -1
			ZeichneLabels()
			Zeil = 0
			Spalt = 0
			LabelTreffer = False
		End If
	End Sub
	Private Sub SpinnSpalte_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinnSpalte.ValueChanged
		If Erst = False Then
			Picture1Clickx = -1
			Picture1Clicky = -1
			ZeichneLabels()
			Zeil = 0
			Spalt = 0
			LabelTreffer = False
		End If
	End Sub
	Private Sub SpinnZeile_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinnZeile.ValueChanged
		If Erst = False Then
			Picture1Clickx = -1
			Picture1Clicky = -1
			ZeichneLabels()
			Zeil = 0
			Spalt = 0
			LabelTreffer = False
		End If

	End Sub
	Private Sub SpinnZwischen_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpinnZwischen.ValueChanged

		If Erst = False Then
			Picture1Clickx = -1
			Picture1Clicky = -1
			ZeichneLabels()
			Zeil = 0
			Spalt = 0
			LabelTreffer = False
		End If

	End Sub
	''' <summary>
	''' Each repaint of Picture1 redraws the whole label preview.
	''' </summary>
	Private Sub Picture1_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
		ZeichneLabels()
	End Sub
	''' <summary>
	''' On the first activation the grid rows are deselected and the option state reset. Every
	''' activation defers drawing to Timer1 by setting Erst.
	''' </summary>
	Private Sub FLabel_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If Me.Tag <> "E" Then
            If ErstGS = True Then
                ErstGS = False
                RowsNotSelected(GridStart)
                ' Wichtig:  sonst ist grau auch ok
                Command9.Enabled = False
                Option2.Enabled = False
                Option1.Checked = True
            End If

            Erst = True
            Timer1.Start()
        End If
	End Sub
	''' <summary>
	''' Deselects every grid row and clears its last-column mark. gesperrt is held True during the
	''' loop. Command9 and Option2 are then disabled, matching the state after the first activation.
	''' </summary>
	Private Sub Command1_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
		Dim DGevent As System.Windows.Forms.DataGridViewRow
		gesperrt = True

		With GridStart
			For Each DGevent In .Rows
				.Rows(DGevent.Index).Selected = False
				.Rows(DGevent.Index).Cells(.ColumnCount - 1).Value = False 'markiert
			Next DGevent
		End With

		gesperrt = False
		Command9.Enabled = False
		Option2.Enabled = False
	End Sub
End Class
