' Prepares a start list for label printing and supplies the text-fitting helpers that the print
' routines call. ErstelleGrid lays out GridStart and attaches the paint handler, then Label_Single
' or Label_SingleLoch copies a start list from another form's grid into GridStart. Those two
' methods also build the merge table arrS, which dgvCpS hands to CellPainting on every paint so
' that merged cells are drawn. HoleKennung reads player rows back out of the filled grid. The
' Max*, Turniernamen and Platzzeile helpers shorten strings one character at a time until
' DruckMass reports a fitting width, and DruckerbereitL picks a font size for a label. Tage,
' Teilnehmer and arrS are shared by all of these methods.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code "
	Friend WithEvents CheckKästchen As System.Windows.Forms.CheckBox
	Friend WithEvents LV_List2 As System.Windows.Forms.ListView
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_7 As System.Windows.Forms.Label
	Friend WithEvents GridStart As System.Windows.Forms.DataGridView
	Friend WithEvents Label11 As System.Windows.Forms.Label
#End Region 
    ''' <summary>
    ''' Tournament settings read throughout: Turnierart, Lochspiel and Mannschaft choose merges and
    ''' layouts, and Turnier supplies the printed tournament title.
    ''' </summary>
    Dim Tage As DatumTyp
	''' <summary>
	''' Number of players per entry for name formatting: MaxName uses full names up to 2 and shorter
	''' forms above, and MaxNameLabel keeps only one name below 2; Label_Single sets it to 1 for
	''' Turnierart 0.
	''' </summary>
	Dim Teilnehmer As Short
	''' <summary>
	''' Sized one larger than the grid in both dimensions, because VB ReDim bounds are inclusive, so
	''' every index from 0 to RowCount or ColumnCount exists.
	''' </summary>
	Dim arrS(,) As C1 'Array für Platzzuweisung zusammengefügter Zellen
	''' <summary>
	''' Draws Txt in black Arial at the given size, regular or bold per Fett; "Links" treats X as
	''' the left edge, "Rechts" treats X as the right edge, and any other Ausrichtung draws nothing.
	''' </summary>
	Sub DZeile1(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef X As Double, ByRef Y As Double, ByRef Txt As String, ByRef Ausrichtung As String, Optional ByRef Fett As Boolean = False)
		
		Dim PrintFont As New System.Drawing.Font("Arial", Fontsize)
		Dim Printfont2 As New System.Drawing.Font("Arial", Fontsize, System.Drawing.FontStyle.Bold)
		Dim TextWidth As New SizeF
		Dim iLetter As Short
		
		If Fett = True Then
			iLetter = 2
		Else
			iLetter = 1
		End If
		Select Case iLetter
			Case 1
				' The width is measured with the same font that will draw, so right alignment
				' subtracts exactly the printed width: at X = 500 with a 120-wide text, drawing
				' starts at 380.
				TextWidth = DruckMass(ev.Graphics, Txt, PrintFont)
			Case 2
				TextWidth = DruckMass(ev.Graphics, Txt, Printfont2)
		End Select
		Select Case Ausrichtung
			Case "Links"
				Select Case iLetter
					Case 1
						DruckText(ev.Graphics, Txt, PrintFont, Brushes.Black, New PointF(X, Y))
					Case 2
						DruckText(ev.Graphics, Txt, Printfont2, Brushes.Black, New PointF(X, Y))
				End Select
			Case "Rechts"
				Select Case iLetter
					Case 1
						DruckText(ev.Graphics, Txt, PrintFont, Brushes.Black, New PointF(X - TextWidth.Width, Y))
					Case 2
						DruckText(ev.Graphics, Txt, Printfont2, Brushes.Black, New PointF(X - TextWidth.Width, Y))
				End Select
		End Select
		PrintFont.Dispose()
		Printfont2.Dispose()
		
	End Sub
	''' <summary>
	''' NR is not read; the tee number is only formatted, so Tee = 10 gives Str " 10" and Trim turns
	''' it into "10".
	''' </summary>
	Function KorrigiereTee(ByRef NR() As Short, ByVal Tee As Short) As String
		KorrigiereTee = Trim(Str(Tee))
	End Function
	''' <summary>
	''' Fills GridStart from FStartliste, builds arrS and merges repeated values so each flight
	''' prints as grouped cells.
	''' </summary>
	Sub Label_Single()
		
		Dim Up2 As FlightTyp
		Dim I, x As Short
		Dim Up4 As Short
		Dim i2, i1, maxX As Integer
        Dim CDtemp As C1
		'----------------------------------------------------------------------------------
		'Startdateien einlesen
        Up4 = FreeFile()
		' Only record 1 of Startlst.dat is read, with the record length taken from FlightTyp so
		' FileGet maps the bytes onto that structure.
		FileOpen(Up4, "Startlst.dat", OpenMode.Random, , , Len(Up2))
		FileGet(Up4, Up2, 1)
		FileClose(Up4)
		
		StartlisteTeilnehmer = Up2.Geschlecht 'Einzelspiel Spiel oder Zählspiel
		
		FStartliste.F_Load(False)
		With GridStart
			.RowCount = FStartliste.GridStart.RowCount
			.ColumnCount = FStartliste.GridStart.ColumnCount
		End With
		For I = 0 To FStartliste.GridStart.ColumnCount - 1
			GridStart.Columns(I).Name = FStartliste.GridStart.Columns(I).Name
		Next 
		
		For x = 0 To FStartliste.GridStart.RowCount - 1
			For I = 0 To FStartliste.GridStart.ColumnCount - 1
				' Values are copied cell by cell, and a divider height of 1 is carried over; rows
				' in the target are never reset to another height.
				GridStart.Rows(x).Cells(I).Value = FStartliste.GridStart.Rows(x).Cells(I).Value
				'UPGRADE_WARNING: DividerHeight-Eigenschaft wurde hinzugefügt. Klicken Sie hier für weitere Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
				If FStartliste.GridStart.Rows(x).DividerHeight = 1 Then
					GridStart.Rows(x).DividerHeight = 1
				End If
				
			Next I
		Next x
		
		'UPGRADE_WARNING: Die Konvertierung von GridStart in Type DataGridView hat eine Standardeigenschaft festgelegt. Mehr Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		With GridStart
			' The extra column is added after the copy, so it starts empty and arrS is dimensioned
			' for it: 20 rows and 9 columns become 10 columns and a 21 by 11 table.
			.ColumnCount = .ColumnCount + 1
			
			ReDim arrS(.RowCount, .ColumnCount)
			For i2 = 0 To .RowCount
				For i1 = 0 To .ColumnCount
					'UPGRADE_WARNING: Die Untergrenze von Array arrS hat sich von 1 auf 0 geändert. Klicken Sie hier für weitere Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D622-4D35-8192-5B64506CFC28"'
					'UPGRADE_NOTE: Das Objekt arrS( konnte nicht festgelegt werden. Es wird mit seinem Standardwert initialisiert. Mehr Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B1"'
					CDtemp = New C1
					With CDtemp
						.RowBounded = 0 : .Teilnehmer = 0 : .Start = 0 : .ColBounded = 0 : .StartC = 0 : .TeilnehmerC = 0
					End With
					arrS(i2, i1) = CDtemp
				Next 
			Next 
			dgvMergeCol(GridStart, 0, arrS)
			dgvMergeCol(GridStart, 1, arrS)
			dgvMergeCol(GridStart, 2, arrS)
			' Columns 0 to 2 are always merged; columns 4 and 5 depend on the tournament type and
			' the team flag, each passing 12 to dgvMergeCol_extend.
			If Not Team_Einzel(Tage.Turnierart) Then dgvMergeCol_extend(GridStart, 4, arrS, 12)
			
			If Tage.Mannschaft = True Then
				dgvMergeCol_extend(GridStart, 5, arrS, 12)
			End If
			
		End With
		
		' FStartliste only supplies the data, so it is disposed once the copy and the merges are
		' done.
		FStartliste.Dispose()
		
		Select Case Tage.Turnierart
			Case 0
				Teilnehmer = 1
                ' For Turnierart 0, column 8 receives a running number starting at 1 in grid
                ' order.
                For I = 0 To GridStart.RowCount - 1
                    GridStart.Rows(I).Cells(8).Value = I + 1
                Next
		End Select
		
	End Sub
	''' <summary>
	''' Same copy and merge-table steps as Label_Single but taken from FStartlisteLoch, with merge
	''' rules chosen by Lochspiel and Turnierart.
	''' </summary>
	Sub Label_SingleLoch()
		
		Dim Up2 As FlightTyp
		Dim I, x As Short
		Dim Up4 As Short
		Dim i2, i1, maxX As Integer
		Dim CDtemp As C1
		'----------------------------------------------------------------------------------
		'Startdateien einlesen
        Up4 = FreeFile()
		FileOpen(Up4, "Startlst.dat", OpenMode.Random, , , Len(Up2))
		FileGet(Up4, Up2, 1)
		FileClose(Up4)
		
		StartlisteTeilnehmer = Up2.Geschlecht ''''Einzelspiel?
		
		FStartlisteLoch.F_Load(False)
		With GridStart
            .RowCount = FStartlisteLoch.GridStart.RowCount
            .ColumnCount = FStartlisteLoch.GridStart.ColumnCount
		End With
        For I = 0 To FStartlisteLoch.GridStart.ColumnCount - 1
            GridStart.Columns(I).Name = FStartlisteLoch.GridStart.Columns(I).Name
        Next

        For x = 0 To FStartlisteLoch.GridStart.RowCount - 1
            For I = 0 To FStartlisteLoch.GridStart.ColumnCount - 1
                GridStart.Rows(x).Cells(I).Value = FStartlisteLoch.GridStart.Rows(x).Cells(I).Value
				'UPGRADE_WARNING: DividerHeight-Eigenschaft wurde hinzugefügt. Klicken Sie hier für weitere Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
                If FStartlisteLoch.GridStart.Rows(x).DividerHeight = 1 Then
					GridStart.Rows(x).DividerHeight = 1
				End If
				
			Next I
		Next x
		
		'UPGRADE_WARNING: Die Konvertierung von GridStart in Type DataGridView hat eine Standardeigenschaft festgelegt. Mehr Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		With GridStart
			.ColumnCount = .ColumnCount + 1
			
			ReDim arrS(.RowCount, .ColumnCount)
			For i2 = 0 To .RowCount
				For i1 = 0 To .ColumnCount
					'UPGRADE_WARNING: Die Untergrenze von Array arrS hat sich von 1 auf 0 geändert. Klicken Sie hier für weitere Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D622-4D35-8192-5B64506CFC28"'
					'UPGRADE_NOTE: Das Objekt arrS( konnte nicht festgelegt werden. Es wird mit seinem Standardwert initialisiert. Mehr Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B1"'
					CDtemp = New C1
					With CDtemp
						.RowBounded = 0
						.Teilnehmer = 0
						.Start = 0
						.ColBounded = 0
						.StartC = 0
						.TeilnehmerC = 0
					End With
					arrS(i2, i1) = CDtemp
				Next 
			Next 
			' Outside match play columns 0 to 2 use plain merging; in match play they use
			' dgvMergeCol_extend with 12, and Turnierart 1 and 2 add column 5 while 3, 4, 5 and 7
			' add columns 4 and 5, each with 10.
			If Tage.Lochspiel = False Then
				dgvMergeCol(GridStart, 0, arrS)
				dgvMergeCol(GridStart, 1, arrS)
				dgvMergeCol(GridStart, 2, arrS)
			Else
				dgvMergeCol_extend(GridStart, 0, arrS, 12)
				dgvMergeCol_extend(GridStart, 1, arrS, 12)
				dgvMergeCol_extend(GridStart, 2, arrS, 12)
				Select Case Tage.Turnierart
					Case 1, 2 'Lochspiel, Vierer
						dgvMergeCol_extend(GridStart, 5, arrS, 10)
					Case 3, 4, 5, 7 'Lochspiel, Vierer
						dgvMergeCol_extend(GridStart, 4, arrS, 10)
						dgvMergeCol_extend(GridStart, 5, arrS, 10)
				End Select
			End If
			
        End With

        FStartlisteLoch.Dispose()
		
		
	End Sub
	''' <summary>
	''' Hands its result back through arrR, which needs at least 9 elements; the return value stays
	''' empty. Sp needs at least five characters, because everything after the first five,
	''' right-trimmed, is the key TN.
	''' </summary>
	Function HoleKennung(ByRef arrR() As String, ByRef Sp As String, ByRef Tz As Short) As String
		Dim I As Short
		Dim J As Short
		Dim Kennung, temp As String
		Dim TN As String
		Dim GridS As System.Windows.Forms.DataGridView
		Dim i1, i2 As Short
		Dim Anzahl As Short
		
		HoleKennung = ""
		
		For I = 0 To 8
			arrR(I) = ""
		Next I
		
		TN = RTrim(VB.Right(Sp, Len(Sp) - 5))
		' Sp is ByRef, so a leading "+" becomes "-" in the caller's string too.
		If VB.Left(Sp, 1) = "+" Then Mid(Sp, 1, 1) = "-"
		Anzahl = CShort(Val(VB.Left(Sp, 2)))
		
		' A numeric key of 5000 or more is not looked up in the grid: arrR(0) becomes "---",
		' arrR(5) holds the key, and arrR(8) holds Tz.
		If Val(TN) >= 5000 Then 'Platzzuweisung merken
			arrR(0) = "---"
			arrR(5) = TN
			arrR(8) = CStr(Tz)
		Else
			
			With GridStart
				For I = 0 To .RowCount - 1
					' The first row whose column 0 equals TN supplies columns 0 to 7; if no row
					' matches, arrR(0) to arrR(7) stay empty and only arrR(8) is set.
					If (TN = .Rows(I).Cells(0).Value) Then 'Vergleich Spielernamen
						For J = 0 To 7
							arrR(J) = .Rows(I).Cells(J).Value
						Next J
						arrR(8) = CStr(Tz)
						Exit For
					End If
				Next I
				arrR(8) = CStr(Tz)
			End With
			
		End If
		
		
	End Function
	''' <summary>
	''' Chooses the column specification by language and by Lochspiel, sizes GridStart between the
	''' frames, and hooks up merged-cell painting.
	''' </summary>
	Sub ErstelleGrid()
		Dim szGrid, szGridL As String
		Dim Frame As System.Windows.Forms.GroupBox
		Dim ZWFrame As System.Windows.Forms.GroupBox
		Dim ZWLabel As System.Windows.Forms.Label
		Dim temps As String
		Dim dgv As System.Windows.Forms.DataGridView
		
		If Sprache = "D" Then
            ' Each comma-separated entry holds a width, "#" and a header text read by ErstelleDgv;
            ' the match-play specification has 12 entries and the other has 9.
            szGrid = "80#Flight-Nr4,60#Tee4,90#Startzeit4,280#Spieler1,80#SpV4,1000#Club1,400#1,400#1,400#1,"
            szGridL = "60#Nr4,80#Tee4,100#S-Zeit4,300#Name1,170#SpV/TSpV4,430#Mannschaft1,400#1,400#1,400#1,400#1,400#1,400#1,"
        Else
            szGrid = "80#Flight-No4,60#Tee4,90#Start time4,280#Player1,80#Hcp4,1000#Club1,400#1,400#1,400#1,"
            szGridL = "60#No4,80#Tee4,100#S. time4,300#Name1,170#Hcp/PHcp4,430#Team1,400#1,400#1,400#1,400#1,400#1,400#1,"
        End If

        temps = IIf(Tage.Lochspiel, szGridL, szGrid)

        dgv = GridStart
        With dgv
            '--- Grid er uge
            .Width = Me.Frame3.Left + Me.Frame3.Width - .Left
            ' The width is first stretched to the right edge of Frame3 so that ErstelleDgv
            ' distributes the columns over the final width.
            ErstelleDgv(GridStart, CShort(.Width), temps, False)
            .MultiSelect = True
            .RowCount = 0
            ' The grid is then fixed at 11 columns with no rows, whichever specification was used;
            ' the Label_* methods later set RowCount and ColumnCount from the source grid.
            .ColumnCount = 11
            .Top = Me._Label1_7.Top + Me._Label1_7.Height + 2
            .Left = Me.Frame1.Left
            .Height = Me.Frame1.Top - .Top - 5
        End With
        ' Each call adds another CellPainting handler, so the grid is only hooked up once when
        ' ErstelleGrid runs once.
        AddHandler GridStart.CellPainting, AddressOf Me.dgvCpS

        If Tage.Lochspiel = False Then
            Select Case Tage.Turnierart
                Case 0, 6 'Einzelspiel/Lochspiel
                    ' For Turnierart 0 and 6 outside match play, column 4 is renamed from resource
                    ' "445".
                    dgv.Columns(4).Name = res("445")
            End Select
        End If
        dgv = Nothing
		
	End Sub

    ''' <summary>
    ''' Draws each cell with the merge information in arrS, so arrS must already be built by
    ''' Label_Single or Label_SingleLoch.
    ''' </summary>
    Private Sub dgvCpS(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(GridStart, e, arrS)
    End Sub

	''' <summary>
	''' Returns "name·tournament", or with Lang " · " as separator; unless OhneBegrenzung is set,
	''' the result is fitted into MaxTextLänge in bold Arial.
	''' </summary>
	Public Function Turniernamen(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef MaxTextLänge As Single, Optional ByRef Lang As Boolean = False, Optional ByRef OhneBegrenzung As Boolean = False) As String
		
		Dim X As Single
		Dim Text() As String
		Dim PrintFont3 As New System.Drawing.Font("Arial", Fontsize, System.Drawing.FontStyle.Bold)
		Dim TextWidth As New SizeF
		Dim sLang As String
		
		ReDim Text(1)
		If Lang = True Then
			sLang = " · "
		Else
			sLang = "·"
		End If
		Text(0) = TurnierName
		Text(1) = RTrim(Tage.Turnier)
		
		If OhneBegrenzung = True Then
			Turniernamen = Text(0) & sLang & Text(1)
		Else
			' The tournament part has priority: it is cut first until it fits alone, and the name
			' only receives the width left after the tournament and the separator.
			Do 
				TextWidth = DruckMass(ev.Graphics, Text(1), PrintFont3)
				If TextWidth.Width <= MaxTextLänge Then Exit Do
				Text(1) = Microsoft.VisualBasic.Left(Text(1), Len(Text(1)) - 1)
			Loop 
			Text(1) = RTrim(Text(1))
			TextWidth = DruckMass(ev.Graphics, (Text(1) & sLang), PrintFont3)
			' With MaxTextLänge 300 and "tournament·" measuring 200, X is 100 and the name is cut
			' to at most 100; if nothing is left over, only the tournament is returned without a
			' separator.
			X = MaxTextLänge - TextWidth.Width
			
			If X > 0 Then
				Do 
					TextWidth = DruckMass(ev.Graphics, Text(0), PrintFont3)
					If TextWidth.Width <= X Then Exit Do
					Text(0) = Microsoft.VisualBasic.Left(Text(0), Len(Text(0)) - 1)
				Loop 
				Text(0) = RTrim(Text(0))
				Turniernamen = Text(0) & sLang & Text(1)
			Else
				Turniernamen = Text(1)
			End If
		End If
		
	End Function
	''' <summary>
	''' Only Platzname is shortened; VorText and Rest are always kept whole, and the loop cuts one
	''' character at a time until the whole line fits MaxTextLänge.
	''' </summary>
	Function Platzzeile(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal VorText As String, ByVal Platzname As String, ByVal Rest As String, ByVal Fontsize As Single, ByRef MaxTextLänge As Single) As String
		
		Dim X As Single
		Dim Text() As String
		Dim PrintFont As New System.Drawing.Font("Arial", Fontsize)
		Dim TextWidth As New SizeF
		
		ReDim Text(1)
		Do 
			TextWidth = DruckMass(ev.Graphics, VorText & Platzname & Rest, PrintFont)
			If TextWidth.Width <= MaxTextLänge Then Exit Do
			Platzname = Microsoft.VisualBasic.Left(Platzname, Len(Platzname) - 1)
		Loop 
		Platzzeile = VorText & Platzname & Rest
	End Function
	Function MaxTxt(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef MaxTextLänge As Single, ByVal Txt As String) As String
		
		Dim PrintFont As New System.Drawing.Font("Arial", Fontsize)
		Dim TextWidth As New SizeF
		
		' Any error while measuring or cutting leads to label 10, so the caller receives an empty
		' string instead of an exception.
		On Error GoTo 10
Tst: TextWidth = DruckMass(ev.Graphics, Txt, PrintFont)
		If TextWidth.Width <= MaxTextLänge Then
			MaxTxt = Txt
			Exit Function
		Else
			Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - 1)
		End If
		GoTo Tst
10: MaxTxt = ""
		
	End Function
	''' <summary>
	''' Trims Txt, then cuts characters from the right until the regular or bold width fits Laenge;
	''' this variant has no error handler.
	''' </summary>
	Function MaxT(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef Laenge As Single, ByVal Txt As String, Optional ByRef Fett As Boolean = False) As String
		
		Dim PrintFont As New System.Drawing.Font("Arial", Fontsize)
		Dim Printfont2 As New System.Drawing.Font("Arial", Fontsize, System.Drawing.FontStyle.Bold)
		Dim TextWidth As New SizeF
		Dim iLetter As Short
		
		If Fett = True Then
			iLetter = 2
		Else
			iLetter = 1
		End If
		Txt = Trim(Txt)
		Do 
Tst: 
			Select Case iLetter
				Case 1
					TextWidth = DruckMass(ev.Graphics, Txt, PrintFont)
				Case 2
					TextWidth = DruckMass(ev.Graphics, Txt, Printfont2)
			End Select

			If TextWidth.Width <= Laenge Then
				MaxT = Txt
				Exit Function
			Else
				Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - 1)
			End If
		Loop 
		
	End Function
	Function MaxName(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal Fontsize As Single, ByRef MaxTextLänge As Single, ByRef Namen() As String, ByRef THcp As String, Optional ByRef OhneBegrenzung As Boolean = False) As String
		
		Dim Txt As String
		Dim I As Short
		Dim PrintFont As New System.Drawing.Font("Arial", Fontsize, System.Drawing.FontStyle.Bold)
		Dim TextWidth As New SizeF
		Dim THcpW As New SizeF
		Dim Trennzeichen As String
		
		Trennzeichen = ","
		' The width of the "·SpVg " suffix with THcp is reserved up front, so only the name list
		' is shortened and the suffix is always appended in full.
		THcpW = DruckMass(ev.Graphics, "·SpVg " & THcp, PrintFont)
		For I = 0 To Teilnehmer - 1
			' Entries that are empty or start with "-" are skipped; the loop reads Namen(0) to
			' Namen(Teilnehmer - 1).
			If (Microsoft.VisualBasic.Left(Namen(I), 1) <> "") And (Microsoft.VisualBasic.Left(Namen(I), 1) <> "-") Then
				If Teilnehmer <= 2 Then 'Vorname Nachname
					Txt = Txt & Vor_Nachname(Namen(I)) & Trennzeichen
				Else 'Nur Nachname
					Txt = Txt & Vor_Nachname(Namen(I), "", True) & Trennzeichen
				End If
			End If
		Next I
		On Error GoTo 10
		' With no usable names the function returns without a value set (Nothing) rather than the
		' suffix alone.
		If Trim(Txt) = "" Then Exit Function
		' Removes the single trailing comma left by the loop before any measuring.
		Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Trennzeichen))
Tst: 
		If OhneBegrenzung = True Then
		Else
			TextWidth = DruckMass(ev.Graphics, Txt, PrintFont)
			
			If TextWidth.Width <= MaxTextLänge - THcpW.Width Then
 
			Else
				Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - 1)
				GoTo Tst
			End If
		End If
		MaxName = Txt & "·SpVg " & THcp
		Exit Function
10: MaxName = ""
	End Function
	''' <summary>
	''' Row 1 of a label takes Namen(0) and Namen(1), any other row takes Namen(2) and Namen(3);
	''' THcp is not used.
	''' </summary>
	Function MaxNameLabel(ByRef Zeile As Short, ByRef Namen() As String, Optional ByRef THcp As String = "") As String
		
		Dim Von, bis, I As Short
		Dim Txt As String
		Dim Trennzeichen As String
		
		Trennzeichen = ", "
		If Zeile = 1 Then
			Von = 0
			bis = 1
		Else
			Von = 2
			bis = 3
		End If
		For I = Von To bis
			If (Microsoft.VisualBasic.Left(Namen(I), 1) <> "") And (Microsoft.VisualBasic.Left(Namen(I), 1) <> "-") Then
				' With fewer than 2 players Txt is overwritten, so the last usable name in the
				' range wins and no separator is added.
				If Teilnehmer < 2 Then
					Txt = Namen(I)
				Else
					Txt = Txt & Vor_Nachname(Namen(I), "", True) & Trennzeichen
				End If
			End If
		Next I
		On Error GoTo 10
		If Trim(Txt) = "" Then Exit Function
		' The trailing ", " is removed only if present, because the single-player branch never
		' adds one.
		If VB.Right(Txt, Len(Trennzeichen)) = Trennzeichen Then Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Trennzeichen))
		MaxNameLabel = Txt
		Exit Function
10: MaxNameLabel = ""
	End Function
	''' <summary>
	''' Like MaxNameLabel but each name is formatted with its TurnHcp entry; the fourth Vor_Nachname
	''' argument s is chosen per player.
	''' </summary>
	Function MaxNameProAm(ByRef Zeile As Short, ByRef Namen() As String, ByRef TurnHcp() As String, Optional ByRef OhneSpielvorgabe As Boolean = False) As String
		
		Dim Von, bis, I As Short
		Dim Txt As String
		Dim s As Boolean
		Dim Trennzeichen As String
		
		Trennzeichen = ", "
		If Zeile = 1 Then
			Von = 0
			bis = 1
		Else
			Von = 2
			bis = 3
		End If
		For I = Von To bis
            ' s is true for the first player of the row when OhneSpielvorgabe is set, and for
            ' every player in match play with Turnierart 1 or 2.
            s = IIf(I = Von And OhneSpielvorgabe, True, False)
            If Tage.Lochspiel Then
                Select Case Tage.Turnierart
                    Case 1, 2 'Lochspiel, Vierer
                        s = True
                End Select
            End If

            If (Microsoft.VisualBasic.Left(Namen(I), 1) <> "") And (Microsoft.VisualBasic.Left(Namen(I), 1) <> "-") Then
				Txt = Txt & Vor_Nachname(Namen(I), TurnHcp(I), True, s) & Trennzeichen
			End If
        Next I
		On Error GoTo 10
		' With no usable names nothing is assigned and the function returns Nothing.
		If Trim(Txt) = "" Then
        Else
            MaxNameProAm = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Trennzeichen))
        End If
		Exit Function
10: MaxNameProAm = ""
	End Function
	''' <summary>
	''' Finds the largest Arial size from 16.0 down to 2.0, in steps of 0.5, at which TextMax fits
	''' both ZeilenZahl lines in ZeilenHoehe and MaxTextLänge in width; results return through the
	''' ByRef arguments.
	''' </summary>
	Sub DruckerbereitL(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef ZeilenHoehe As Double, ByRef ZeilenZahl As Short, ByRef SchriftHöhe As Single, ByRef MaxTextLänge As Single, ByRef MaxTxtLängeAktuell As Single, ByRef Abstand As Single, ByRef TextMax As String, ByRef MTFontBold As Boolean)
		
		Dim a As Short
		Dim PrintFont As System.Drawing.Font
		Dim PrintFontB As System.Drawing.Font
		Dim TextWidth As New SizeF
		Dim Fon As System.Drawing.Font
		
		' Measuring errors are skipped, so a failed size just moves on to the next smaller one.
		On Error Resume Next
		For a = 160 To 20 Step -5
			SchriftHöhe = a / 10
			PrintFont = New System.Drawing.Font("Arial", SchriftHöhe)
			PrintFontB = New System.Drawing.Font("Arial", SchriftHöhe, System.Drawing.FontStyle.Bold)
			If MTFontBold = True Then
				Fon = PrintFontB
			Else
				Fon = PrintFont
			End If
			TextWidth = DruckMass(ev.Graphics, TextMax, Fon)
			' Subtracts 6 from the label height as margin: ZeilenHoehe 100 with 4 lines accepts a
			' text height of up to 23.5.
			If (((ZeilenHoehe - 6) / TextWidth.Height) >= ZeilenZahl) Then
				If TextWidth.Width <= MaxTextLänge Then
					' Abstand becomes the line pitch at the chosen size; if no size fits,
					' SchriftHöhe is left at 2.0 and Abstand and MaxTxtLängeAktuell keep their
					' incoming values.
					Abstand = TextWidth.Height
					MaxTxtLängeAktuell = TextWidth.Width
					Exit For
				End If
			End If
		Next a
		
	End Sub
End Class
