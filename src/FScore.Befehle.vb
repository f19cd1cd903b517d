' Runs the score-card form's commands: saving a card to Spiel.dat, clearing the form, switching
' the NR, DQ and NA markers, and moving between the hole fields by keyboard. Command1_Click reads
' the tournament record from Datum.dat, checks the entry against the markers, and finds the course
' colour in PlatzOrd.dat. MFlag then selects the action: 1 appends a new record, 2 overwrites the
' record found for the player or team, and 3 writes that record back with NR zero. The three
' marker setters share the rule that Tag "2" means set and "1" means unset. Setting one marker
' switches the other two off. The key handlers find the field's index by scanning the Score array,
' then move focus by that index.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FScore
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Read only in Score_Enter: while False, entering a score field in a mode other than 1, 2 or 5
	''' sends focus to Command1.
	''' </summary>
	Dim Combofocus As Boolean
	''' <summary>
	''' Set True when a digit is typed into a score field, and False by the navigation keys, other
	''' keys and the start of a save.
	''' </summary>
	Dim Taste As Boolean
	''' <summary>
	''' Saves the card. The checks need the tournament record first. Mode 2 overwrites the record
	''' found by the lookup, and mode 3 blanks it. The form is cleared after it has closed.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        'Datei schreiben
        Dim j, i As Long
        Dim Loch As Short
        Dim Platz As Short
        Dim Rang As Short
        Dim Spieler As Short
        Dim Rangtyp As Rangtyp
        Dim SpielerTyp As SpielerTyp
        Dim Datum As DatumTyp
        Dim Platzzuordnung As PlatzZuordnungsTyp
        Dim VierFahrt As Boolean
        Dim Volleneingabe As Boolean

        Dim crergebnis As Single

        ' Sizes the record's arrays before anything is read or filled: four team slots (0 to 3)
        ' and eighteen hole slots (0 to 17).
        ReDim Rangtyp.TeamNr(3)
        ReDim Rangtyp.TeamHandi(3)
        ReDim Rangtyp.Brutto(17)
        ReDim Rangtyp.Netto(17)

        Dim Stechen As Stechen
        Stechen = New Stechen
        Taste = False

        '========================================================
        'Turnierdaten lesen
        FileOpen(1, "Datum.dat", OpenMode.Random,  , , Len(Datum))
        ' Datum.dat holds a single tournament record at position 1.
        FileGet(1, Datum, 1)
        FileClose(1)

        'Check ob alles eingegeben
        For Loch = 0 To Zahllöcher
            ' Despite its name, Volleneingabe becomes True when a required hole is empty. Loch
            ' then keeps that hole's index for the focus call below. On a short course, a hole
            ' with ShortHoles = 1 may stay empty without counting.
            If LTrim(Score(Loch).Text) = "" And Not (Datum.ShortCourse And Datum.ShortHoles(Loch) = 1) Then
                Volleneingabe = True
                Exit For
            End If
        Next Loch

        Dim Eingabe As Boolean
        For i = 0 To Zahllöcher
            ' Eingabe is True as soon as any hole has text.
            If Not LTrim(Score(i).Text) = "" Then Eingabe = True
        Next i

        ' Mode 3 skips the checks. With NA set, any score aborts with message 498. With NR set and
        ' no gap, the save aborts with message 499. With neither marker and a gap, focus goes to
        ' the first empty hole. DQ with gaps passes.
        If Not MFlag = 3 Then
            If NA.Tag = "2" And Eingabe = True Then
                Call MsgBox(res("498"), 64, "Master of Tournaments©")
                Exit Sub
            ElseIf NR.Tag = "2" And Not Volleneingabe = True Then
                Call MsgBox(res("499"), 64, "Master of Tournaments©")
                Exit Sub
            ElseIf NR.Tag = "1" And NA.Tag = "1" And Volleneingabe = True Then
                Score(Loch).Focus()
                Exit Sub
            End If
        End If

        '======================================================================
        ' Platz laden
        j = FreeFile()
        FileOpen(j, "PlatzOrd.dat", OpenMode.Random,  , , Len(Platzzuordnung))
        ' Record count is file length divided by record length. The loop stops at the course whose
        ' PNr matches label5(7).Tag, leaving that record in Platzzuordnung for its Farbe.
        Platz = LOF(j) / Len(Platzzuordnung)
        For Loch = 1 To Platz
            FileGet(j, Platzzuordnung, Loch)
            If Platzzuordnung.PNr = Val(label5(7).Tag) Then Exit For
        Next Loch
        FileClose(j)


        '=================================================
        'Rang laden
        Select Case MFlag
            '----------------------------------------------
            Case 2, 3
                ' Single and Vierer formats (0, 1, 2, 6, 8) find the record by the player's NR
                ' from SpielerDatei. Other formats use the team number in grid row 0, column 4.
                ' Platz is reused as the matching record number and becomes the write position in
                ' modes 2 and 3.
                Select Case Datum.Turnierart
                    Case 0, 1, 2, 6, 8
                        Spieler = 0
                        Call SpielerDatei(Spieler, SpielerTyp)
                        FileOpen(1, "Spiel.dat", OpenMode.Random,  , , Len(Rangtyp))
                        Rang = LOF(1) / Len(Rangtyp)
                        For Platz = 1 To Rang
                            FileGet(1, Rangtyp, Platz)
                            If Rangtyp.NR = SpielerTyp.NR Then Exit For
                        Next Platz
                        FileClose(1)
                    Case Else
                        FileOpen(1, "Spiel.dat", OpenMode.Random,  , , Len(Rangtyp))
                        Rang = LOF(1) / Len(Rangtyp)
                        For Platz = 1 To Rang
                            FileGet(1, Rangtyp, Platz)
                            If Rangtyp.NR = Val(FSucheingabe.Grid1.Rows(0).Cells(4).Value) Then Exit For
                        Next Platz
                        FileClose(1)
                End Select
        End Select

        For Loch = 0 To Zahllöcher
            ' The hole scores on screen replace any loaded from the file.
            Rangtyp.Brutto(Loch) = LeseScore(Score(Loch).Text)
            Rangtyp.Netto(Loch) = LeseScore(netto(Loch).Text)
        Next Loch

        '======================================================================Gesamtbrutto Netto / aufgeben etc usw

        If NR.Tag = "2" Then
            '1 ist nur netto!
            Rangtyp.Status = 1
            ' The status order is NR (1), DQ (2), NA (3), else 0. The setters clear each other, so
            ' normally at most one applies. Only NA stores zero totals.
            Rangtyp.GesBrutto = Val(GesBru.Text)
            Rangtyp.GesNettostamm = KiP(GesNetto.Text, False)
        ElseIf DQ.Tag = "2" Then
            '2 ist DQ!
            Rangtyp.Status = 2
            Rangtyp.GesBrutto = Val(GesBru.Text)
            Rangtyp.GesNettostamm = KiP(GesNetto.Text, False)
        ElseIf NA.Tag = "2" Then
            '3 ist NA!
            Rangtyp.Status = 3
            Rangtyp.GesBrutto = 0
            Rangtyp.GesNettostamm = 0
        Else
            Rangtyp.Status = 0
            Rangtyp.GesBrutto = Val(GesBru.Text)
            Rangtyp.GesNettostamm = KiP(GesNetto.Text, False)
        End If

        ' AK is stored as 1 when the checkbox is ticked, otherwise 0.
        Rangtyp.AK = IIf(FSucheingabe.Check_AK.Checked, 1, 0)
        Select Case Datum.Turnierart
            Case 0, 1, 2, 6, 8
                ' In mode 1 SpielerTyp has not been read at this point. The mode 1 branch below
                ' sets Geschlecht again after SpielerDatei.
                Rangtyp.Geschlecht = SpielerTyp.Geschlecht
        End Select
        Rangtyp.NettoKlasse = Val(FSucheingabe.Grid1.Rows(0).Cells(8).Value)
        Rangtyp.AlterKlasse = Val(FSucheingabe.Grid1.Rows(0).Cells(9).Value)
        Rangtyp.TurnierNr = Datum.TurnierNr
        Rangtyp.SpArt = CStr(label5(6).Tag)

        Rangtyp.PNr = Val(FSucheingabe.Grid1.Rows(0).Cells(7).Value)
        Rangtyp.Farbe = Platzzuordnung.Farbe
        Rangtyp.GesPktBrutto = Val(Label28.Text)
        ' Nine-hole tournaments take the net points from L_PN1N instead of Label29.
        Rangtyp.GesPktNetto = IIf(Datum._9Lochturnier, Val(L_PN1N.Text), Val(Label29.Text))
        ' For SpArt "Z" the two nine-hole values come from Label19 and Label23. Otherwise they
        ' come from the nine-hole net point labels.
        If Rangtyp.SpArt = "Z" Then
            Rangtyp.Neun_1 = Val(Label19.Text)
            Rangtyp.Neun_2 = Val(Label23.Text)
        Else
            Rangtyp.Neun_1 = Val(L_PN1N.Text)
            Rangtyp.Neun_2 = Val(L_PN2N.Text)
        End If

        ' Spiel.dat is opened once here and closed inside each of the three mode branches.
        FileOpen(1, "Spiel.dat", OpenMode.Random,  , , Len(Rangtyp))
        Select Case MFlag
            '----------------------------------------------
            Case 1
                Select Case Datum.Turnierart
                    Case 0, 1, 2, 6, 8
                        Spieler = 0
                        Call SpielerDatei(Spieler, SpielerTyp)
                        Rangtyp.NR = SpielerTyp.NR
                        Rangtyp.Pro = SpielerTyp.Pro
                        Rangtyp.Geschlecht = SpielerTyp.Geschlecht
                        Rangtyp.TeamHandi(0) = KiP(FSucheingabe.Grid1.Rows(0).Cells(3).Value, False)
                        Rangtyp.Stamm = KiP(FSucheingabe.Grid1.Rows(0).Cells(5).Value, False)
                        Rangtyp.TeamNr(0) = Rangtyp.NR
                        Select Case Datum.Turnierart
                            Case 1, 2, 6, 8
                                ' Vierer formats (1, 2, 6, 8) are scored by ViererEinzelwertung.
                                ' VierFahrt then keeps Stabelford_Pkt from running.
                                Call Stechen.ViererEinzelwertung(Rangtyp, Datum)
                                VierFahrt = True
                        End Select
                    Case Else
                        Rangtyp.NR = FSucheingabe.Grid1.Rows(0).Cells(4).Value
                        ' Team formats copy each grid row's handicap and member number into the
                        ' team arrays, which have four slots.
                        For i = 0 To FSucheingabe.Grid1.RowCount - 1
                            Rangtyp.TeamHandi(i) = KiP(FSucheingabe.Grid1.Rows(i).Cells(3).Value, False) ' crclub
                            Rangtyp.TeamNr(i) = FSucheingabe.Grid1.Rows(i).Cells(2).Value  'clubnr
                        Next
                        ' The team handicap from Hcp.Tag is formatted with one decimal before KiP.
                        ' For example, 12.34 becomes 12.3, using the current culture's separator.
                        Rangtyp.Stamm = KiP(String.Format("{0:0.0}", Val(Hcp.Tag)), False)
                        Rangtyp.Geschlecht = 2
                        Rangtyp.NettoKlasse = Val(FSucheingabe.Grid1.Rows(0).Cells(8).Value)
                        Rangtyp.AlterKlasse = 0
                End Select

                If Datum.Mannschaft = True Then Rangtyp.MannNr = MannschaftNr(Rangtyp.NR)
                If Not VierFahrt Then
                    Rangtyp.GewNettoPkt = Stabelford_Pkt(Rangtyp, Datum)
                End If

                Call Berechne_crErgebnis(Datum._9Lochturnier, Datum.CrAusgleich, Rangtyp, crergebnis)

                Rangtyp.CrErgebnis = crergebnis
                ' With five records in the file, the new card is written as record 6.
                i = LOF(1) / Len(Rangtyp) + 1 'gibt momentan letzteingabe
                FilePut(1, Rangtyp, i)
                FileClose(1)
            Case 2
                Select Case Datum.Turnierart
                    Case 0, 1, 2, 6, 8
                        ' Mode 2 keeps the stored NR, Pro and team data. For single and Vierer
                        ' formats it refreshes only Stamm, then recomputes points and the cr
                        ' result.
                        Rangtyp.Stamm = KiP(FSucheingabe.Grid1.Rows(0).Cells(5).Value, False)
                        Select Case Datum.Turnierart
                            Case 1, 2, 6, 8
                                Call Stechen.ViererEinzelwertung(Rangtyp, Datum)
                                VierFahrt = True
                        End Select
                        If Not VierFahrt Then
                            Rangtyp.GewNettoPkt = Stabelford_Pkt(Rangtyp, Datum)
                        End If
                        Call Berechne_crErgebnis(Datum._9Lochturnier, Datum.CrAusgleich, Rangtyp, crergebnis)
                        Rangtyp.CrErgebnis = crergebnis
                    Case Else
                        Rangtyp.GewNettoPkt = Stabelford_Pkt(Rangtyp, Datum)
                        Call Berechne_crErgebnis(Datum._9Lochturnier, Datum.CrAusgleich, Rangtyp, crergebnis)
                        Rangtyp.CrErgebnis = crergebnis
                End Select
                FilePut(1, Rangtyp, Platz)
                FileClose(1)

            Case 3
                ' Mode 3 does not shorten the file. It writes the record back with NR set to 0.
                If Datum.vw And Datum.Turnierart = 0 Then setzeStvgzurück(Rangtyp.NR, Datum.DatumUhrzeit)
                Rangtyp.NR = 0
                FilePut(1, Rangtyp, Platz)
                FileClose(1)
        End Select

        ' Me.Tag "1" is set only on a save. Zurück closes without changing it.
        DatenChange = True
        Stechen = Nothing
        Me.Tag = "1"
        FStart.TopMost = False
        Me.Close()
        Me.Refresh()

        Call LeereFScore()
        Score(0).Focus()
        Call FSucheingabe.LoeschEintrag()
    End Sub
    ''' <summary>
    ''' Empties the hole fields and the totals of the saved card, ready for the next one.
    ''' </summary>
    Sub LeereFScore()
        Dim i As Short
        For i = 0 To Zahllöcher
            Score(i).Text = ""
            netto(i).Text = ""
            PB(i).Text = ""
            PN(i).Text = ""
            Strich(i).Text = ""
        Next i
        For Each l As Label In New Label() {GesBru, GesNetto, Label16, Label19, Label20, Label23, Label24, Label25, Label28, Label29, L_PB1N, L_PB2N, L_PN1N, L_PN2N, L_PBOut, L_PNOut}
            l.Text = ""
        Next l
        ' The next card starts without a NR, DQ or NA marker.
        NR_Value(False)
        NA_Value(False)
        DQ_Value(False)
    End Sub
    ''' <summary>
    ''' Zurück: the card is left unsaved and cleared, and ErzeugeFScore's loop shows the search
    ''' again.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        FStart.TopMost = False
        Me.Close()
        Call LeereFScore()
        Call FSucheingabe.LoeschEintrag()
    End Sub
    ''' <summary>
    ''' Each click toggles the marker, read from its Tag.
    ''' </summary>
    Private Sub DQ_MouseDown(ByVal eventSender As Object, ByVal EventArgs As System.Windows.Forms.MouseEventArgs) Handles DQ.MouseDown
        If DQ.Tag = "1" Then
            DQ_Value(True)
        Else
            DQ_Value(False)
        End If
    End Sub
    Private Sub FScore_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Focus errors are ignored. In mode 3 nothing is editable, so focus goes to Zurück.
        On Error Resume Next
        Select Case MFlag
            Case 1, 2
                Score(0).Focus()
            Case 3
                Command4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' On set, the other two markers are cleared before NRDQ is shown. Their clearing hides NRDQ,
    ''' so reversing the order would leave it hidden. Clearing does not cascade, so the calls cannot
    ''' recurse.
    ''' </summary>
    Sub NR_Value(ByRef Wert As Boolean)
        NR.BackgroundImage = Nothing
        If Wert = True Then
            NR.BackgroundImage = ImageList1.Images.Item(1)
            NR.Tag = "2"
            DQ_Value(False)
            NA_Value(False)
            NRDQ.Visible = True
            NRDQ.Text = "No return"
        Else
            NR.BackgroundImage = ImageList1.Images.Item(0)
            NR.Tag = "1"
            NRDQ.Visible = False
        End If
    End Sub
    Sub NA_Value(ByRef Wert As Boolean)
        If Wert = True Then
            ' The language picks the image pair: 5 and 4 for German, 7 and 6 otherwise.
            If Sprache = "D" Then NA.Image = ImageList1.Images.Item(5) Else NA.Image = ImageList1.Images.Item(7)
            NA.Tag = "2"
            DQ_Value(False)
            NR_Value(False)
            NRDQ.Visible = True
            NRDQ.Text = res("495")
        Else
            If Sprache = "D" Then NA.Image = ImageList1.Images.Item(4) Else NA.Image = ImageList1.Images.Item(6)
            NA.Tag = "1"
            NRDQ.Visible = False
        End If
    End Sub
    Sub DQ_Value(ByRef Wert As Boolean)
        If Wert = True Then
            DQ.Image = ImageList1.Images.Item(3)
            DQ.Tag = "2"
            NR_Value(False)
            NA_Value(False)
            NRDQ.Visible = True
            NRDQ.Text = res("494")
        Else
            DQ.Image = ImageList1.Images.Item(2)
            DQ.Tag = "1"
            NRDQ.Visible = False
        End If
    End Sub
    Private Sub NA_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles NA.MouseDown
        If NA.Tag = "1" Then
            NA_Value(True)
        Else
            NA_Value(False)
        End If
    End Sub
    Private Sub Nr_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles NR.MouseDown
        If NR.Tag = "1" Then
            NR_Value(True)
        Else
            NR_Value(False)
        End If
    End Sub
    ''' <summary>
    ''' Maps the Strich text to a number: "-" gives -1, "" gives 0, one to three slashes give 1 to
    ''' 3, and "XX" gives 4. Any other text returns 0, the default Short value.
    ''' </summary>
    Function RealStrich(ByRef i As Short) As Short
        Select Case Strich(i).Text
            Case "-"
                RealStrich = -1
            Case ""
                RealStrich = 0
            Case "/"
                RealStrich = 1
            Case "//"
                RealStrich = 2
            Case "///"
                RealStrich = 3
            Case "XX"
                RealStrich = 4
        End Select
    End Function
    Private Sub Score_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index, I As Short
        Dim Feld As TextBox
        Feld = CType(sender, TextBox)
        For Index = LBound(Score) To UBound(Score)
            If Score(Index) Is Feld Then
                I = Index
                Exit For
            End If
        Next Index
        Index = I
        Select Case MFlag
            Case 1, 2
                ' In modes 1 and 2 a read-only field passes focus on: to the next field below
                ' index 17, else to Command1 if visible, else to Command4.
                If Score(Index).ReadOnly Then
                    On Error Resume Next
                    If Index < 17 Then
                        Score(I + 1).Focus()
                    ElseIf Command1.Visible Then
                        Command1.Focus()
                    Else
                        Command4.Focus()
                    End If
                    Exit Sub
                End If
                ' QBColor 12 (light red) marks the active field, with black text.
                Score(I).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
                Score(I).ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
            Case Else
                On Error Resume Next
                ' In modes 4, 6 and 120, Command4 gets focus last and so wins. Mode 5 always goes
                ' to Command1.
                If Combofocus = False And Not MFlag = 5 Then Command1.Focus()
                If MFlag = 4 Or MFlag = 6 Or MFlag = 120 Then Command4.Focus()
                If MFlag = 5 Then Command1.Focus()
        End Select
        ' Puts the caret after the existing text.
        Score(I).SelectionStart = Len(Score(I).Text)
    End Sub
    Private Sub Score_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim Feld As TextBox
        Dim Index, i As Short
        Dim KeyCode As Short = e.KeyCode
        ' Drops the key code bits, leaving the modifier flags: Shift 1, Ctrl 2, Alt 4.
        Dim Shift As Short = e.KeyData \ &H10000

        Feld = CType(sender, TextBox)
        For Index = LBound(Score) To UBound(Score)
            If Score(Index) Is Feld Then
                i = Index
                Exit For
            End If
        Next Index

        ' Fields 0 to 8 are the front nine and 9 to 17 the back nine. Left and Right jump by nine,
        ' so index 3 Right goes to 12. Right is blocked when the target is beyond Zahllöcher, as
        ' on nine holes.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Left
                Taste = False
                'nach links
                If i > 8 Then
                    Score(i - 9).Focus()
                End If
                '..........................................
            Case System.Windows.Forms.Keys.Right
                Taste = False
                'nach rechts
                If i < 9 And i + 9 <= Zahllöcher Then
                    Score(i + 9).Focus()
                End If
                '..........................................
            Case System.Windows.Forms.Keys.Down
                Taste = False
                'nab
                If i < Zahllöcher Then
                    ' Down from the last hole goes to Command1.
                    Score(i + 1).Focus()
                Else
                    Command1.Focus()
                End If
                '..........................................
            Case System.Windows.Forms.Keys.Up
                Taste = False
                'nauf
                If i > 0 Then
                    Score(i - 1).Focus()
                End If
                '..........................................
        End Select
    End Sub
    Private Sub Score_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Feld As TextBox
        Dim Index, i As Short
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Taste = False

        Feld = CType(sender, TextBox)
        For Index = LBound(Score) To UBound(Score)
            If Score(Index) Is Feld Then
                i = Index
                Exit For
            End If
        Next Index

        If Score(i).ReadOnly Then GoTo SN_KP_KeyPress
        Select Case KeyAscii
            ' Keys.D0 to D9 equal the character codes of '0' to '9'.
            Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9
                Taste = True
                With Score(i)
                    ' A digit starts the field over unless the text is exactly "1", which allows
                    ' scores 10 to 19. For example, "4" then "5" gives "5", while "1" then "3"
                    ' gives "13".
                    If Len(.Text) > 1 Or Val(.Text) > 1 Or .Text = "-" Then
                        .Text = ""
                    End If

                    If KeyAscii = System.Windows.Forms.Keys.D0 And .Text = "" Then
                        ' With SpArt "Z", a leading 0 is rejected.
                        If label5(6).Tag = "Z" Then
                            KeyAscii = 0
                            GoTo SN_KP_KeyPress
                        End If
                    End If

                    If KeyAscii = System.Windows.Forms.Keys.D1 And .Text = "" Then
                        ' A leading "1" is left for the TextBox to insert, and focus stays so a
                        ' second digit can follow.
                        GoTo SN_KP_KeyPress
                    End If
                    .Text = .Text & Chr(KeyAscii)
                    ' The digit has been appended here, so zeroing KeyAscii keeps the TextBox from
                    ' inserting it again.
                    KeyAscii = 0

                End With
            Case System.Windows.Forms.Keys.Back
                Taste = False
                GoTo SN_KP_KeyPress
                '..........................................
            Case System.Windows.Forms.Keys.Enter
                ' Enter changes no text but still moves to the next field.
                Taste = False
                '..........................................
            Case Else
                Taste = False
                KeyAscii = 0
                GoTo SN_KP_KeyPress
        End Select

        Score(i).Refresh()
        If i < Zahllöcher Then
            Score(i + 1).Focus()
        Else
            Command1.Focus()
        End If
SN_KP_KeyPress:
        ' Only keys with KeyAscii set to 0 are suppressed. Backspace, Enter and the leading "1"
        ' reach the TextBox.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
