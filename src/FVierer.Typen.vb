' This part of the form class holds record layouts and the code that turns class boundaries into
' list text, reads that text back, draws tee-colour icons and opens side dialogs.
' VorgabeklassenAlle reads the tournament record from Datum.dat and asks NettoKl for boundary
' values per sheet. It stores them in a three-level table and writes them onto the items of List3.
' Wertung later reads List3's items back, picking them by the comma-separated numbers in
' NetKlasse. ladeBilder sizes its icons to List3's item height. The menu handlers move the form
' below the screen while a modal dialog is open and then restore its Top.
Option Strict Off
Option Explicit On

Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Its fields are plain variable-length strings with no fixed sizes, so unlike the types below
	''' it has no fixed record layout for Random-mode file access.
	''' </summary>
	Private Structure M_MannschaftenTyp
		Dim Nr As Short
		Dim Klasse As String
		Dim Wertung As String
		Dim Rang As Short
		Dim ViererNr As Short
		Dim Z1 As String
		Dim Z2 As String
		Dim Z3 As String
		Dim Z4 As String
		Dim Z5 As String
		Dim Z6 As String
		Dim Z7 As String
		Dim Z8 As String
	End Structure
	''' <summary>
	''' The VBFixedString and ByValTStr sizes fix this record's byte length for Random-mode
	''' FileGet/FilePut and for marshalling, so changing any SizeConst changes the record length
	''' used to read a file.
	''' </summary>
	Private Structure GutscheinType
		<VBFixedString(80),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public SpName As String
		<VBFixedString(20),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> Public Preis As String
		Dim PreisZahl As Short
		Dim LaufNr As Short
		<VBFixedString(30),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Turnier As String
		Dim BruttovorNetto As Boolean
		Dim GesStamm As Single
		Dim Status As Short
		Dim Rang As Short
		Dim Klasse As Short
		Dim Handi As Single
		Dim TeamNr As Short
		Dim Sieg As Integer
		<VBFixedString(40),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=40)> Public Altersklassen As String
		<VBFixedString(30),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public NettoKlassen As String
		Dim Spielgroup As Short
		Dim Geschlecht As Short
		<VBFixedString(1),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public SpArt As String
		<VBFixedString(50),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public Wertung As String
	End Structure
	Private Structure ListeType
		Dim BildNr As Short
		Dim PlatzNr As Short
	End Structure
	''' <summary>
	''' Name and Club are fixed at 30 characters each, so the record keeps a constant length in a
	''' Random-mode file.
	''' </summary>
	Private Structure SpielerAlleTyp
		<VBFixedString(30),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Name As String
		Dim NR As Short
		Dim Geschlecht As Short
		Dim Stamm As Single
		Dim Pro As Boolean
		Dim Alter As Short
		<VBFixedString(30),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public Club As String
		Dim FileNr As Short
		Dim TurnierNr As Short
	End Structure
	''' <summary>
	''' These are the pen colours for the marks that ladeBilder draws over the tee fills, and entry
	''' k goes with the fill Tee_F(k).
	''' </summary>
	Private Tee_P() As System.Drawing.Color = {Color.White, Color.Black, Color.Black, Color.White, Color.White, Color.Black, Color.White}
	Private HandiMax As Short
	
	Private Sub VorgabeklassenAlle()
		Dim A As String
		Dim KlasseANr(5) As String
		Dim AnzSpieler(2) As Short
        Dim Spielart As Boolean
		Dim i As Short
		Dim n As Short
		Dim b As Boolean
		' The first index is the sheet: 0 is filled from KlHandiE_m, 1 from KlHandiE_f and 2 from
		' the single combined set. The second index is the class count minus one, and the third is
		' the class position. Each index runs from 0 to 5.
		Dim KlHandi(2,5,5) As Single
		Dim KlNetto(2,5,5) As Single
		Dim Handi_best As Single
		Dim Netto_best As Single
		Dim Netto() As Single
		Dim Handi() As Single
		Dim maxlen As Short
		Dim B1 As String
		Dim BlattNr As Short
		Dim m As DatumTyp
		Dim IsProAm As Boolean
		Dim Datum As String

        ' Netto and Handi get indices 0 to 6, but only 1 to 6 are read after NettoKl, so the
        ' values are treated as 1-based.
        maxlen = 6
        ReDim Netto(maxlen)
        ReDim Handi(maxlen)

        KlasseANr(0) = "A"
        KlasseANr(1) = "B"
        KlasseANr(2) = "C"
        KlasseANr(3) = "D"
        KlasseANr(4) = "E"
        KlasseANr(5) = "F"

        IsProAm = False
        '-Konstanter Werte
        Spielart = False
        Dim FF As Long
        FF = FreeFile()

        ' This reads record 1 of Datum.dat from the working directory, with the record length
        ' taken from Len(m).
        FileOpen(FF, "Datum.dat", OpenMode.Random, , , Len(m))
        FileGet(FF, m, 1)
        FileClose(FF)

        ' Every sheet's count starts at 1. The value left in it after each NettoKl call decides
        ' how many classes are copied and displayed.
        For n = 0 To 2
            AnzSpieler(n) = 1
        Next n

        Datum = m.Datum

        b = False

        ' For Turnierart 1, 2 or 8 with scoring index 0, Spielart becomes True. Scoring index 1
        ' sets b, which selects the KlasseE/KlHandiE settings below. Any other combination leaves
        ' both flags False.
        If (m.Turnierart = 2 Or m.Turnierart = 1 Or m.Turnierart = 8) And ComboWertung.SelectedIndex = 0 Then
            Spielart = True
            b = False
        ElseIf ComboWertung.SelectedIndex = 1 Then
            Spielart = False
            b = True
        End If

        'Pro/Am 
        If m.Turnierart = 6 And ComboWertung.SelectedIndex = 0 Then
            ' For Pro/Am with scoring index 0, the combined path (b False) is forced and one class
            ' is assumed before NettoKl runs.
            b = False
            AnzSpieler(2) = 1
            IsProAm = True
        End If

        Dim maxhandicap As Short
        Dim minhandicap As Short

        minhandicap = IIf(Spielart, 72, 36)
        maxhandicap = Einstellung.HandiMax / 10

        ' On this path values come only when Klasse is 3. Otherwise KlHandi and KlNetto keep their
        ' zero defaults.
        If Not b Then
            If m.Klasse = 3 Then
                Call NettoKl(Spielart, i, AnzSpieler(2), Netto, Handi, m.KlHandi_m, Datum)

                BlattNr = AnzSpieler(2)

                For n = 0 To 5
                    If n <= AnzSpieler(2) - 1 Then
                        ' This copies 1-based results into 0-based slots. For example, with a
                        ' count of 4, Handi(1..4) goes to KlHandi(2, 3, 0..3).
                        KlHandi(2, AnzSpieler(2) - 1, n) = Handi(n + 1)
                        KlNetto(2, AnzSpieler(2) - 1, n) = Netto(n + 1)
                    End If
                Next n
            End If
        Else
            If m.KlasseE = 3 Then

                Call NettoKl(Spielart, i, AnzSpieler(2), Netto, Handi, m.KlHandiE_m, Datum)

                BlattNr = AnzSpieler(2)

                For n = 0 To 5
                    If n <= AnzSpieler(2) - 1 Then
                        KlHandi(2, AnzSpieler(2) - 1, n) = Handi(n + 1)
                        KlNetto(2, AnzSpieler(2) - 1, n) = Netto(n + 1)
                    End If
                Next n
            Else

                ' Both calls reuse Netto and Handi, so the first sheet must be copied before the
                ' call for sheet 1 overwrites them.
                Call NettoKl(Spielart, i, AnzSpieler(0), Netto, Handi, m.KlHandiE_m, Datum)

                BlattNr = AnzSpieler(0)

                For n = 0 To 5
                    If n <= AnzSpieler(0) - 1 Then
                        KlHandi(0, AnzSpieler(0) - 1, n) = Handi(n + 1)
                        KlNetto(0, AnzSpieler(0) - 1, n) = Netto(n + 1)
                    End If
                Next n

                Call NettoKl(Spielart, i, AnzSpieler(1), Netto, Handi, m.KlHandiE_f, Datum)

                BlattNr = AnzSpieler(1)

                For n = 0 To 5
                    If n <= AnzSpieler(1) - 1 Then
                        KlHandi(1, AnzSpieler(1) - 1, n) = Handi(n + 1)
                        KlNetto(1, AnzSpieler(1) - 1, n) = Netto(n + 1)
                    End If
                Next n
            End If
        End If

        ' The flag is reset on every run and set True only when separate sheets are chosen without
        ' KlasseE 3.
        Geschlechter_getrennt = False

        ' Each row starts from its base text in List3Items. Rows within the count get " netto -
        ' handi", or " -handi" when netto is -100. For example, base X with 36 and 54 gives "X
        ' 36.0 - 54.0", and X with -100 and 12.4 gives "X -12.4". Rows past the count keep the
        ' base text.
        If ComboWertung.SelectedIndex = 0 Then
            For n = 1 To 6
                A = List3Items(n - 1)
                If n <= AnzSpieler(2) Then
                    Handi_best = KlHandi(2, AnzSpieler(2) - 1, n - 1)
                    Netto_best = KlNetto(2, AnzSpieler(2) - 1, n - 1)
                    A = A & " "
                    If Netto_best <> -100 Then
                        ' The format uses the current culture's decimal separator, so a German
                        ' culture writes "36,0".
                        A = A & String.Format("{0:0.0}", Netto_best)
                        B1 = " - "
                    Else
                        B1 = "-"
                    End If

                    A = A & B1 & String.Format("{0:0.0}", Handi_best)
                End If
                List3.Items(n - 1) = A
            Next n
        Else
            If ComboGeschlecht.SelectedIndex = 0 Then
                If m.KlasseE = 3 Then
                    For n = 1 To 6
                        A = List3Items(n - 1)
                        If n <= AnzSpieler(2) Then
                            Handi_best = KlHandi(2, AnzSpieler(2) - 1, n - 1)
                            Netto_best = KlNetto(2, AnzSpieler(2) - 1, n - 1)
                            A = A & " "
                            If Netto_best <> -100 Then
                                A = A & String.Format("{0:0.0}", Netto_best)
                                B1 = " - "
                            Else
                                B1 = "-"
                            End If
                            ' A row whose netto and handicap are both 0 falls back to its bare
                            ' base text, so rows without values show no numbers.
                            If Not (Netto_best = Handi_best And Netto_best = 0) Then
                                A = A & B1 & String.Format("{0:0.0}", Handi_best)
                            Else
                                A = List3Items(n - 1)
                            End If
                        End If
                        List3.Items(n - 1) = A
                    Next n
                Else
                    ' When the sheets are separate and no single sheet is chosen, no numbers are
                    ' shown and the base texts are restored.
                    Geschlechter_getrennt = True
                    For n = 1 To 6
                        A = List3Items(n - 1)
                        List3.Items(n - 1) = A
                    Next n
                End If
            ElseIf ComboGeschlecht.SelectedIndex = 1 Then
                ' With KlasseE 3 only the combined sheet 2 holds data, so it is shown here.
                ' Otherwise sheet 0 is used.
                BlattNr = IIf(m.KlasseE = 3, 2, 0)
                For n = 1 To 6
                    A = List3Items(n - 1)
                    If n <= AnzSpieler(BlattNr) Then
                        Handi_best = KlHandi(BlattNr, AnzSpieler(BlattNr) - 1, n - 1)
                        Netto_best = KlNetto(BlattNr, AnzSpieler(BlattNr) - 1, n - 1)
                        A = A & " "
                        If Netto_best <> -100 Then
                            A = A & String.Format("{0:0.0}", Netto_best)
                            B1 = " - "
                        Else
                            B1 = "-"
                        End If
                        If Not (Netto_best = Handi_best And Netto_best = 0) Then
                            A = A & B1 & String.Format("{0:0.0}", Handi_best)
                        Else
                            A = List3Items(n - 1)
                        End If
                    End If
                    List3.Items(n - 1) = A
                Next n
            ElseIf ComboGeschlecht.SelectedIndex = 2 Then
                ' This works the same as the branch above, but it falls back to sheet 1.
                BlattNr = IIf(m.KlasseE = 3, 2, 1)
                For n = 1 To 6
                    A = List3Items(n - 1)
                    If n <= AnzSpieler(BlattNr) Then
                        Handi_best = KlHandi(BlattNr, AnzSpieler(BlattNr) - 1, n - 1)
                        Netto_best = KlNetto(BlattNr, AnzSpieler(BlattNr) - 1, n - 1)
                        A = A & " "
                        If Netto_best <> -100 Then
                            A = A & String.Format("{0:0.0}", Netto_best)
                            B1 = " - "
                        Else
                            B1 = "-"
                        End If
                        If Not (Netto_best = Handi_best And Netto_best = 0) Then
                            A = A & B1 & String.Format("{0:0.0}", Handi_best)
                        Else
                            A = List3Items(n - 1)
                        End If
                    End If
                    List3.Items(n - 1) = A
                Next n
            End If
        End If
    End Sub
	
	Function Wertung() As String
        Dim i As Short
        Dim n As Short
        Dim Start As Short
        Dim Ende As Short
        Dim Nummer As Short

        ' Any runtime error jumps to fehler, so the caller gets "" and never a partial list.
        On Error GoTo fehler

        Start = 1
        Wertung = ""

        Do
            Ende = InStr(Start, NetKlasse, ",")
            ' Only numbers followed by a comma are used, so in "1,3" the 3 is ignored, and an
            ' empty NetKlasse gives "".
            If Ende = 0 Or Len(NetKlasse) = 0 Then Exit Do
            Nummer = Val(Mid(NetKlasse, Start, Ende - Start))
            Start = Ende + 1
            ' The number n picks item n-1. For an item "Name (x) 1.0 - 9.0", "(" sits at 6 and ")"
            ' at 8 in a text of length 18. Left takes 4 characters, giving "Name", and Right takes
            ' 9, giving "1.0 - 9.0". The result is "Name (1.0 - 9.0), ".
            i = InStr(List3.Items(Nummer - 1).ToString, "(")
            n = InStr(List3.Items(Nummer - 1).ToString, ")")
            Wertung = Wertung & Strings.Left(List3.Items(Nummer - 1).ToString, i - 2) & " (" & Strings.Right(List3.Items(Nummer - 1).ToString, Len(List3.Items(Nummer - 1).ToString) - n - 1) & "), "
        Loop
        ' This strips the trailing ", " left by the last entry.
        If Wertung <> "" Then Wertung = Strings.Left(Wertung, Len(Wertung) - 2)

        Exit Function
' Errors come here, for example a number of 0 or one beyond the list, or an item without "(" (Left
' gets a negative length). Each of these returns "".
fehler:
10:     Wertung = ""
    End Function
	
	Private Sub PrintPreviewDialog1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintPreviewDialog1.Activated
		' The page counter goes back to 0 each time the preview window becomes active.
		m_CurrentPage = 0
	End Sub
	Private Sub PrintPreviewDialog1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintPreviewDialog1.Load
		PrintPreviewDialog1.Top = 0
	End Sub
	
	Private Sub Mnu_Sonder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Mnu_Sonder.Click
		Dim MFenster As Short
		
		' The form is pushed below the screen while the modal dialog is open, and its old Top is
		' put back after ShowDialog returns.
		MFenster = Top
        Top = Screen.PrimaryScreen.Bounds.Height + 20

		FSonder.ShowDialog()
		' FStart's TopMost is cleared only after the dialog has closed.
		FStart.TopMost = False
		Top = MFenster
	End Sub
	
	Private Sub Grid3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid3.CellContentClick
		' This toggles the row's first-cell Tag between "C" and "". A Tag of Nothing does not
		' equal "C" under Option Strict Off, so the first click sets "C". The list is rebuilt
		' before the evaluation runs again.
		Grid3.Item(0, e.RowIndex).Tag = IIf(Grid3.Item(0, e.RowIndex).Tag = "C", "", "C")
		Erstelle_Listliste()
		Spielauswertung("")
	End Sub
	
	Public Sub ladeBilder()
		Dim i As Integer
		Dim BildNr As Integer
		Dim bild() As PictureBox
		Dim RandStift As System.Drawing.Pen
		RandStift = New Pen(Color.Gray)
		' This makes two images per colour. Indices 0 to count-1 are plain fills, and the indices
		' after them repeat the same fills with a mark.
		ReDim bild((UBound(Tee_F) + 1) * 2 - 1)
		' A new ImageList replaces any earlier one on each call. Its image size follows
		' List3.ItemHeight, so List3 must already be set up.
		TeeListe = New ImageList
        With TeeListe
            .ImageSize = New Size(List3.ItemHeight, List3.ItemHeight)
            .Images.Clear()
        End With
        BildNr = -1

        For i = 0 To (UBound(Tee_F) + 1) * 2 - 1
            bild(i) = New PictureBox
            BildNr = BildNr + 1
            ' BildNr wraps to 0 at the colour count. With seven colours, i = 9 gives fill Tee_F(2)
            ' and pen Tee_P(2).
            If BildNr = UBound(Tee_F) + 1 Then BildNr = 0

            With bild(i)
                .Visible = False
                .BackColor = System.Drawing.SystemColors.HighlightText
                .Size = New Size(List3.ItemHeight, List3.ItemHeight)
            End With

            Dim BM As Bitmap = New Bitmap(bild(i).Width, bild(i).Height)
            Dim Gr As Graphics = Graphics.FromImage(BM)
            'Zwischenbild machen
            Gr.PageUnit = GraphicsUnit.Display
            Gr.Clear(System.Drawing.SystemColors.HighlightText)

            ' The fill and the border stop 2 pixels short of each edge, which leaves a margin
            ' around the swatch.
            Gr.FillRectangle(Tee_F(BildNr), 0, 0, bild(i).Size.Width - 2, bild(i).Size.Height - 2)
            Gr.DrawRectangle(RandStift, 0, 0, bild(i).Size.Width - 2, bild(i).Size.Height - 2)

            ' Mark lines are drawn only for indices from the colour count on. Their pen colour comes
            ' from Tee_P at the same offset, so Tee_P needs as many entries as Tee_F.
            If i >= UBound(Tee_F) + 1 Then
                Dim StiftFarbe As System.Drawing.Pen = New System.Drawing.Pen(Tee_P(i - (UBound(Tee_F) + 1)), 1)
                ' The coordinates are fixed pixels and are not scaled to ItemHeight. Three
                ' parallel strokes go down and three go up, forming a check mark about 10 pixels
                ' wide.
                Dim p1 As System.Drawing.Point = New System.Drawing.Point(3, 6)
                Dim p2 As System.Drawing.Point = New System.Drawing.Point(7, 10)
                Gr.DrawLine(StiftFarbe, p1, p2)

                p1 = New System.Drawing.Point(3, 7)
                p2 = New System.Drawing.Point(6, 10)
                Gr.DrawLine(StiftFarbe, p1, p2)

                p1 = New System.Drawing.Point(3, 8)
                p2 = New System.Drawing.Point(6, 11)
                Gr.DrawLine(StiftFarbe, p1, p2)

                p1 = New System.Drawing.Point(7, 8)
                Dim p3 As System.Drawing.Point = New System.Drawing.Point(12, 3)
                Gr.DrawLine(StiftFarbe, p1, p3)

                p1 = New System.Drawing.Point(7, 9)
                p3 = New System.Drawing.Point(12, 4)
                Gr.DrawLine(StiftFarbe, p1, p3)

                p1 = New System.Drawing.Point(8, 9)
                p3 = New System.Drawing.Point(13, 4)
                Gr.DrawLine(StiftFarbe, p1, p3)
                StiftFarbe.Dispose()
            End If
            Gr.Dispose()

            bild(i).Image = BM

            ' Each image is keyed by its index as text, so the marked icon for colour k has the
            ' key k plus the colour count.
            TeeListe.Images.Add(i.ToString, bild(i).Image)

        Next i
        RandStift.Dispose()
	End Sub
	
	Private Sub SkinstabelleToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SkinstabelleToolStripMenuItem.Click
		Dim DlgTop As Integer
		
		' This uses the same hide-and-restore pattern as the Sonder menu, but moves the form 200
		' pixels below the screen.
		DlgTop = Top
        Top = Screen.PrimaryScreen.Bounds.Height + 200

		FSkin.ShowDialog()
		Top = DlgTop
	End Sub
	
	Private Sub SkinsDiesesTurniersToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SkinsDiesesTurniersToolStripMenuItem.Click
		Dim DlgTop As Integer
		
		' The form's Top is saved and then restored after FZockTurnier closes.
		DlgTop = Top
        Top = Screen.PrimaryScreen.Bounds.Height + 200

		FZockTurnier.ShowDialog()
		Top = DlgTop
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
	End Sub
End Class
