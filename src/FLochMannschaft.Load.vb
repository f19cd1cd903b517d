' Lets the user set up a match play list for two teams, A and B, with each side in its own start
' grid, and prints that list. Loading reads the saved tournament record from Datum.dat and counts
' the entrants in the database to work out the number of flights. It then builds the grids and
' reads both team names; if Initialisiere fails, the form closes. Printing copies both start grids
' side by side into GridDruck and fills arrGD with one cell record per grid cell, which the merge
' helper and the shared CellPainting routine use. The output then goes out as HTML, or through
' PD_Druck to a printer or preview, with each page's size and margin set in QueryPageSettings.
Imports VB = Microsoft.VisualBasic

Partial Friend Class FLochMannschaft
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set True by F_Load and cleared on the first Activated event.
	''' </summary>
	Dim Erst As Boolean
	Dim LetzteNamenreihe As Short
	Dim ChangeStart As Boolean
    Dim MyDragCursor As Cursor
    Dim MyDropCursor As Cursor
    '----Drucken
    Dim D_vw As String
    ''' <summary>
    ''' Reset to zero, together with m_CurrentPage and LaufCombo, before each text print run.
    ''' </summary>
    Private LetzterEintrag As Short
    ''' <summary>
    ''' Row index of the last row in GridStart or GridStartB with a non-blank name column. The
    ''' search never resets it, so if every row is blank it keeps its earlier value, 0 at first.
    ''' </summary>
    Private LetzterGridEintrag As Short
    Dim LaufCombo As Short
    Private m_CurrentPage As Short
    ''' <summary>
    ''' Cell records for GridDruck, read by dgvGD while painting. It stays Nothing until the first
    ''' print run builds it.
    ''' </summary>
    Private arrGD(,) As C1

    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Friend WithEvents GridN As System.Windows.Forms.DataGridView
	Friend WithEvents GridStartEnde As System.Windows.Forms.DataGridView
	Friend WithEvents _GridSKopie_0 As System.Windows.Forms.DataGridView
	Public WithEvents L_Mannschaft As System.Windows.Forms.Label
	Friend WithEvents ComboSortiere As System.Windows.Forms.ComboBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button

	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        Dim PrinterOK As Boolean
		Dim L, i As Short
        Dim Zeile, Spalte As Integer
        Dim Ergebnis As Long
        Dim TxT, KeyAscii, TxTT As String
        Dim vonWert, biswert As String
        Dim Anzahl As Short = 1
        Dim DruckHTML As Boolean = False
		
		' Both team names must be filled before anything is printed. The empty box gets the focus.
		If VB.RTrim(T_MannschaftA.Text) = "" Then
			TxT = res(666)
			KeyAscii = 64 'Information
			TxTT = "Master of Tournaments©"
			Ergebnis = MsgBox(TxT, KeyAscii, TxTT)
			T_MannschaftA.Focus()
			Return
		End If
		If VB.RTrim(T_MannschaftB.Text) = "" Then
			TxT = res(666)
			KeyAscii = 64 'Information
			TxTT = "Master of Tournaments©"
			Ergebnis = MsgBox(TxT, KeyAscii, TxTT)
			T_MannschaftB.Focus()
			Return
		End If
		' Chooses between two resource texts by Tage.vw. It is set again after the print dialog.
		D_vw = IIf(Tage.vw, res(549), res(550))
		'===Druck Start Texte
		Schreibe_Txt()
		
		'===========LETZEN EINTRAG DURCHSUCHEN==============
        For i = GridStart.RowCount - 1 To 0 Step -1
            vonWert = Trim(GridStart.Rows(i).Cells(1).Value)
            biswert = Trim(GridStartB.Rows(i).Cells(1).Value)
            If vonWert <> "" Or biswert <> "" Then LetzterGridEintrag = i : Exit For
        Next

        '=======================================

        With GridDruck
            ' Clearing first makes sure no rows from an earlier print run survive into this one.
            .RowCount = 0
            .RowCount = LetzterGridEintrag + 1
            .ColumnCount = GridStart.ColumnCount
            'Leerzeilen einfügen, falls mehr als 1 Teilnehmer
            If Tage.Teilnehmer > 1 Then
                ' Puts a divider on rows T-1, 2T-1, 3T-1 and so on. With 2 players per side that is
                ' rows 1, 3 and 5, closing off each pair.
                For i = Tage.Teilnehmer - 1 To .RowCount - 1 Step Tage.Teilnehmer
                    .Rows(i).DividerHeight = 1
                Next i
            End If
            'Spaltennamen kopieren
            '4auf 4
            For i = 0 To 4
                .Columns(i).Name = GridStart.Columns(i).Name
            Next i
            For i = 1 To 4
                .Columns(i + 4).Name = GridStartB.Columns(i).Name
            Next i
            'Grid einlesen
            GridDruck.Columns(1).Name = IIf(Trim(T_MannschaftA.Text) = "", "Mannschaft A", T_MannschaftA.Text)
            GridDruck.Columns(5).Name = IIf(Trim(T_MannschaftB.Text) = "", "Mannschaft B", T_MannschaftB.Text)
            For i = 0 To LetzterGridEintrag
                'Gruppe A
                For L = 0 To 4
                    .Rows(i).Cells(L).Value = GridStart.Rows(i).Cells(L).Value
                Next L
                'Gruppe B
                For L = 1 To 4
                    .Rows(i).Cells(L + 4).Value = GridStartB.Rows(i).Cells(L).Value
                Next L
            Next i
            ' ReDim (R, C) gives indices 0..R and 0..C, and the inclusive loops fill every slot
            ' with a zeroed C1. Example: 8 rows and 13 columns give a 9 × 14 array of 126 records.
            ReDim arrGD(.RowCount, .ColumnCount)
            For Zeile = 0 To .RowCount
                For Spalte = 0 To .ColumnCount
                    arrGD(Zeile, Spalte) = New C1 With {.RowBounded = 0, .Teilnehmer = 0, .Start = 0, .ColBounded = 0, .StartC = 0, .TeilnehmerC = 0}
                Next Spalte
            Next Zeile
            ' With more than one player per side, the merge helper runs on column 0. For
            ' Turnierart 3, 4, 5 or 7 it also runs on the last handicap column of each side, 4 and
            ' 8.
            If Tage.Teilnehmer > 1 Then
                dgvMergeCol(GridDruck, 0, arrGD)
                Select Case Tage.Turnierart
                    Case 3, 4, 5, 7 'Paar / Sing
                        dgvMergeCol(GridDruck, 4, arrGD)
                        dgvMergeCol(GridDruck, 8, arrGD)
                End Select
            End If
        End With

        '==========Testfrage:Drucken================================
        HTML = False
        ' HTML is cleared before the dialog and read after it, so the choice made in FragNach
        ' decides between HTML and text output. A False result ends the click without printing.
        If Not FragNach(False, Me, res(667), PrinterOK, Anzahl, DruckHTML, False, True, False) Then Exit Sub 'Drucken

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        D_vw = IIf(Tage.vw, res(549), res(550))

10:     '============= Start Err
        '===================================='Der Druckbefehl im HTML Format
        Schreibe_Txt()
        ' The HTML writer gets the 9 printed columns, the row count and arrGD, so merged cells
        ' carry over.
        If HTML Then
            'Druck des Spielablaufes
            FWeb.Lochspiel_HTML(Me, GridDruck, 9, "", "", 2, GridDruck.RowCount, arrGD, "LochPaar", False, False, "")
        Else 'Text Druck '----- Text Druck
            '=======================================================================
            LetzterEintrag = 0 : m_CurrentPage = 0 : LaufCombo = 0

            '=================DRUCKEN =========================
            Try
                ' An empty PrinterName leaves PD_Druck on its current printer.
                If PrinterName <> "" Then PD_Druck.PrinterSettings.PrinterName = PrinterName
                PD_Druck.DocumentName = res(668)

                ' With PrinterTrue the document goes straight to the printer. Otherwise it opens
                ' in the FDruckertest preview as a modal dialog.
                If PrinterTrue Then
                    PD_Druck.Print()
                Else
                    With FDruckertest
                        .PrintPreviewControl1.Document = PD_Druck

                        .PrintPreviewControl1.Show()
                        .ShowDialog()
                    End With
                End If

            Catch exc As Exception
                ' Any exception from printing or preview ends here. Style 16 is the MsgBox
                ' critical icon, and 64 above is the information icon.
                TxT = res(322)
                KeyAscii = 16
                TxTT = "Master of Tournaments©"
                Ergebnis = MsgBox(TxT, KeyAscii, TxTT)
            End Try
        End If
        Me.Focus()
    End Sub

	Private Sub FLochMannschaft_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		If Erst Then Erst = False
		
	End Sub
	
	Private Sub FLochmannschaft_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both cursor files must exist in the current working directory; constructing a Cursor
        ' from a missing file throws during Load.
        MyDragCursor = New Cursor(CurDir() & "\3dwarro.cur")
        MyDropCursor = New Cursor(CurDir() & "\3dwno.cur")

        HelpContextID = 1050
        F_Load(True)
    End Sub

    ''' <summary>
    ''' Fills the form for the current tournament. When Test is True, as it is when called from
    ''' Load, speicherTeams runs as the last step.
    ''' </summary>
    Sub F_Load(Optional ByRef Test As Boolean = False)
        Dim AnzahlRecord As Integer = 0
		Dim Arbeitsbreite As Integer
		
		Label3.Text = res(660) 'Startliste
        L_Mannschaft.Text = res(662) 'Mannschaft
        Label1.Text = res(662) 'Mannschaft
        Label4.Text = res(392) 'Sortieren nach
        Command9.Text = res(307) 'Drucken
        Button1.Text = res(20) 'Übernehmen
        Command10.Text = res(2) 'Abbrechen

		'-----------DatensicherungsDatei lesen
        FileOpen(1, "Datum.dat", OpenMode.Random, , OpenShare.Default, Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)
		Command9.Enabled = IIf(DemoVers, False, True)
		
        Teilnehmer = Tage.Teilnehmer
		' The entrants are counted by reading every matching row.
		command.CommandText = "Select Nr from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
		dataReader = command.ExecuteReader
		Do While dataReader.Read
			AnzahlRecord = AnzahlRecord + 1
		Loop 
		dataReader.Close()
		' Flights hold two sides of Teilnehmer players each, so the count is entrants ÷ (2 ×
		' Teilnehmer), rounded up. Example: 13 entrants with Teilnehmer 2 give 13 \ 4 = 3,
		' remainder 1, so 4 flights. Case 1 is the same rule with a divisor of 2.
		Select Case Tage.Teilnehmer
			Case 1
				LetzteFlightNr = AnzahlRecord \ 2
				If (AnzahlRecord Mod 2) > 0 Then LetzteFlightNr = LetzteFlightNr + 1
			Case Else
				LetzteFlightNr = AnzahlRecord \ (2 * Tage.Teilnehmer)
				If (AnzahlRecord Mod (2 * Tage.Teilnehmer)) > 0 Then LetzteFlightNr = LetzteFlightNr + 1
		End Select
		
		UnloadperCommand = False
		Druck_Scorekarte = False
		
		Erst = True
		ChangeStart = False
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		Me.Height = FormMaxHöhe() - 10
		C_Richte(Me, Command9)
        C_Richte(Me, Command10)
        C_Richte(Me, Button1)
		HelpContextID = 2040
		Text = "[ " & TurnierName() & " ] " & res(661)
		_Label2_6.Text = TurnierName() & vbLf & RTrim(Tage.Turnier) & vbLf & SchreibDat(Tage.Datum, False) & " - " & res(95) & " - " & Turnierart(Tage.Turnierart, Nothing)
		' The grids must exist before their paint handlers are attached and before rows are
		' labelled.
		ErstelleGrid()
        ' Each handler passes its own grid and cell array to the shared CellPainting routine.
        AddHandler GridStart.CellPainting, AddressOf dgvGA
        AddHandler GridStartB.CellPainting, AddressOf dgvGB
        AddHandler GridDruck.CellPainting, AddressOf dgvGD

        ' These defaults stay unless the table has a row for that side. Only the first row read is
        ' used.
        T_MannschaftA.Text = "Team A"
        T_MannschaftB.Text = "Team B"

        command.CommandText = "SELECT Mannschaftsname FROM Lochmannschaft WHERE FileNr = " & Val(File) & " and MannschaftAB  = 'A'"
        dataReader = command.ExecuteReader
        While dataReader.Read
            T_MannschaftA.Text = RTrim(dataReader("Mannschaftsname"))
            Exit While
        End While
        dataReader.Close()

        command.CommandText = "SELECT Mannschaftsname FROM Lochmannschaft WHERE FileNr = " & Val(File) & " and MannschaftAB  = 'B'"
        dataReader = command.ExecuteReader
        While dataReader.Read
            T_MannschaftB.Text = RTrim(dataReader("Mannschaftsname"))
            Exit While
        End While
        dataReader.Close()
        ITErfolg = False
        ' Both failure paths close the form and leave at once. Nothing after this may run on a
        ' closed form.
        If Not Initialisiere(ITErfolg, False) Then
            Tag = "1"
            Me.Close()
            Exit Sub
        End If

        If Not ITErfolg Then
            Tag = "1"
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Close()
            Exit Sub
        End If

        BeschrifteNeueReihe(GridStart, 0)

        IniPfeil(0)
        LetzteNamenreihe = 1
		GChange = False
		CenterF(Me, False)
		GridStartBeginn.RowCount = 0
		GridStartEnde.RowCount = 0
		GridN.RowCount = 0
		
		With ComboSortiere.Items
			.Add(res(385)) 'Sortierung nach Nummer
			.Add(res(46)) 'Sortierung nach Namen
		End With
		ComboSortiere.SelectedIndex = 0
		
		IniPfeil(0)
		
		If DemoVers Then Command9.Enabled = False
		System.Windows.Forms.Cursor.Current = Cursors.Default
		
		GChange = False
		SpaltenUnsichtbar(GridNamen, 0, 0)
		SpaltenUnsichtbar(GridStart, 1, 0)
		SpaltenUnsichtbar(GridStartB, 1, 0)
		' The form's outer width minus its client width gives the border allowance, so the new
		' width fits the grids plus the frame before the form is centred again.
		Arbeitsbreite = Me.Width - (Me.ClientRectangle.Width)
		Me.Width = GridStart.Left + GridNamen.Left + GridNamen.Width + Arbeitsbreite
		CenterF(Me, False)

        If Test Then speicherTeams()
    End Sub
	Private Sub dgvGA(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(GridStart, e, arrGA)
	End Sub
    Private Sub dgvGB(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(GridStartB, e, arrGB)
    End Sub
    Private Sub dgvGD(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(GridDruck, e, arrGD)
    End Sub

    ''' <summary>
    ''' Returns True if DAktuell matches any of DTurnierNr(1) to DTurnierNr(LaufT). Index 0 is never
    ''' checked, and a LaufT of 0 gives False.
    ''' </summary>
    Private Function DatumTurnierNr(ByVal DAktuell As Short, ByVal DTurnierNr() As Short, ByVal LaufT As Short) As Boolean
        Dim i As Short
        For i = 1 To LaufT
            If DAktuell = DTurnierNr(i) Then DatumTurnierNr = True
        Next i
    End Function
	
	''' <summary>
	''' Shows a negative handicap as a plus sign and its whole size, and others unsigned. Example:
	''' -3.4 gives "+3", and 5.2 gives "5".
	''' </summary>
	Private Function SHandiF(ByRef Hcp As Single) As String
		If Hcp < 0 Then
			SHandiF = String.Format("{0:+0}", System.Math.Abs(Hcp))
		Else
			SHandiF = String.Format("{0:0}", Hcp)
		End If
	End Function

    ''' <summary>
    ''' Formats like SHandiF but pads non-negative values to two digits, so 7 gives "07". A value of
    ''' -100 is shown as "+9".
    ''' </summary>
    Private Function DHandi(ByVal Hcp As Single) As String
        Hcp = Val(Hcp)
        If Hcp < 0 Then
            DHandi = String.Format("{0:+0}", System.Math.Abs(Hcp))
            If Hcp = -100 Then DHandi = "+9"
        Else
            DHandi = String.Format("{0:00}", Hcp)
        End If
    End Function
	
	''' <summary>
	''' Each layout string is a comma-separated list of entries: a width, "#", header text and a
	''' trailing digit, all read by ErstelleDgv. Sprache "D" picks the German headers. The labels,
	''' team boxes and sort combo are stacked under _Label2_6, and the three grids start below the
	''' combo and end 3 pixels above Command9.
	''' </summary>
	Sub ErstelleGrid()
		Dim GSt1, GSt2 As String
		If Sprache = "D" Then
			GSt1 = "750#Name1,160#StV4,550#4,300#1,300#1,"
            GSt2 = "80#Nr4,480#Name1,120#StV.4,120#SpV.4,140#TSpV.4,3400#1,400#1,400#1,"
        Else
            GSt1 = "750#Name1,160#EHcp4,550#4,300#1,300#1,"
            GSt2 = "80#No4,480#Name1,120#EHcp4,120#PHcp4,140#RHcp4,3400#1,400#1,400#1,"
        End If
        ErstelleDgv(GridNamen, GridNamen.Width, GSt1, False)

        'Oberseite festlegen
        L_Mannschaft.Top = _Label2_6.Top + _Label2_6.Height + 2
        Label1.Top = L_Mannschaft.Top
        With T_MannschaftA
            .Top = L_Mannschaft.Top + L_Mannschaft.Height
            .Height = ComboSortiere.Height

            .Width = GridStart.Width
        End With


        With T_MannschaftB
            .Top = T_MannschaftA.Top
            .Width = GridStartB.Width
        End With
        ComboSortiere.Top = T_MannschaftA.Top
        Label4.Top = ComboSortiere.Top + (ComboSortiere.Height - Label4.Height) / 2


        With GridNamen
            .RowCount = 1 : .ColumnCount = 8
            .Top = ComboSortiere.Top + ComboSortiere.Height + 1
            .Height = Command9.Top - .Top - 3
        End With
		
        ErstelleDgv(GridStart, GridStart.Width, GSt2, False)

        With GridStart
            .RowCount = 0 : .ColumnCount = 13
            .Top = GridNamen.Top
            .Height = Command9.Top - .Top - 3
        End With

        ErstelleDgv(GridStartB, GridStartB.Width, GSt2, False)

        With GridStartB
            .RowCount = 0 : .ColumnCount = 13
            .Top = GridNamen.Top
            .Height = Command9.Top - .Top - 3
        End With

        ErstelleDgv(_GridSKopie_0, 0, GSt1, False)
        With _GridSKopie_0
            .RowCount = 0 : .ColumnCount = 6
        End With

        ErstelleDgv(_GridSKopie_0, 0, GSt1, False)
        With _GridSKopie_0
            .RowCount = 0 : .ColumnCount = 6
        End With
        GridStartBeginn.ColumnCount = 13
        GridStartEnde.ColumnCount = 13
        GridN.ColumnCount = 13
        ' Nine print columns: number, then name and three handicap columns for each side.
        ' Command9_Click fills columns 0–8.
        GSt1 = "80#Nr4,200#Name1,80#StV.4,80#SpV.4,80#TSpV.4,200#Name1,80#StV.4,80#SpV.4,80#TSpV.4,"
        ErstelleDgv(GridDruck, 1000, GSt1, False)

        With GridDruck
            .RowCount = 0 : .ColumnCount = 13
        End With
	End Sub
	
    ''' <summary>
    ''' Runs for each page. It picks the first A4 size the printer offers and keeps the current
    ''' paper if none is A4.
    ''' </summary>
    Private Sub PD_Druck_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Druck.QueryPageSettings
        'Query wird bei jeder Seite aufgerufen

        Dim DinA4HorizontalLW As Single = 99 'in mm entspricht 29 Zeichen bei Arial Schrift 8

        TxtL = 2 'Zeilenabstand
        e.PageSettings.Landscape = False

        For i As Short = 0 To PD_Druck.PrinterSettings.PaperSizes.Count - 1
            If PD_Druck.PrinterSettings.PaperSizes(i).Kind = Printing.PaperKind.A4 Then
                e.PageSettings.PaperSize = PD_Druck.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next i

        'Drucken distanz in Pixel
        Dim SeitenBreite As Single
        ' Druckbereich gets the page settings before the printable width is read.
        Druckbereich(e.PageSettings)
        With e.PageSettings
            ' PrintableArea is in hundredths of an inch, and × 0.254 gives mm. Example: 827 gives
            ' about 210 mm.
            ' Mono gives an empty PrintableArea: the paper's size stands in for it.
            SeitenBreite = IIf(.PrintableArea.Width > 0, .PrintableArea.Width, .PaperSize.Width) * 0.254 '25.4 ist 1 Inch = 2.54 centimeter
            Din4Höhe = IIf(.PrintableArea.Height > 0, .PrintableArea.Height, .PaperSize.Height) * 0.254 '25.4 ist 1 Inch = 2.54 centimeter
            'Den linken Rand rausrechnen.
            With .Margins
                ' Centres the text block horizontally. Example: a width of 210 less 99 × 2 = 198
                ' leaves 12, so the left margin is set to 6.
                .Left = ((SeitenBreite - (DinA4HorizontalLW * TxtL)) / 2)
                .Top = 10
            End With
        End With


    End Sub

End Class
