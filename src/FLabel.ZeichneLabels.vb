' Lays out a grid of labels on Picture1 from the row, column, margin and gap spinners, then marks
' the label under the last click in red. It also turns a "last, first" name into display form.
' ZeichneLabels fills the shared position arrays and size fields. ZeichneGrau reads those arrays
' to grey out the bottom row when Check1 is checked, so ZeichneLabels must run first.
Option Strict Off
Option Explicit On
Partial Friend Class FLabel
    Inherits System.Windows.Forms.Form

    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents SpinnZwischen As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpinnRechts As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpinnSpalte As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpinnOben As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpinnZeile As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Last click position in Picture1; an x below 0 skips the hit test in ZeichneLabels.
    ''' </summary>
    Dim Picture1Clickx As Integer
    Dim Picture1Clicky As Integer
    ''' <summary>
    ''' The 1-based row and column of the clicked label, reset to 0 before each hit test.
    ''' </summary>
    Dim Zeil As Short
    Dim Spalt As Short
    ''' <summary>
    ''' Top-left corner of each grid entry, numbered from 1 row by row, so entry n lies in row
    ''' (n-1)\columns + 1; index 0 stays unused.
    ''' </summary>
    Dim XWerte() As Single
    Dim YWerte() As Single
    Dim XZeil() As Short
    Dim XSpalt() As Short
    ''' <summary>
    ''' Cell height and width from the last layout, used for hit testing and fills.
    ''' </summary>
    Dim XZHoehe As Single
    Dim XSpalte As Single
    ''' <summary>
    ''' When True, ZeichneGrau draws nothing.
    ''' </summary>
    Dim Erst As Boolean
    Dim LabelTreffer As Boolean
    ''' <summary>
    ''' Rows times columns; entries above this number belong to the bottom edge line, not to cells.
    ''' </summary>
    Dim LabelZahl As Short

    Public Function Vor_Nachname(ByVal Namen As String, Optional ByRef TurnSpVg As String = "", Optional ByRef Kurz As Boolean = False, Optional ByRef OhneSpielvorgabe As Boolean = False) As String
        Dim I As Short
        Dim Lang As String

        I = InStr(Namen, ",")
        If I > 0 Then
            ' Skips the comma and any spaces after it.
            ' Example: "Meier, Hans" gives "Hans Meier", or "H. Meier" when Kurz is set.
            Lang = LTrim(Strings.Mid(Namen, I + 1))
            If Kurz Then
                Vor_Nachname = Strings.Left(Lang, 1) & ". " & Strings.Left(Namen, I - 1)
            Else
                Vor_Nachname = Lang & " " & Strings.Left(Namen, I - 1)
            End If
        Else
            ' Without a comma the name passes through unchanged.
            Vor_Nachname = Namen
        End If
        ' A non-empty TurnSpVg is appended in parentheses, e.g. "Hans Meier (12)", unless
        ' OhneSpielvorgabe suppresses it.
        If TurnSpVg <> "" Then
            If OhneSpielvorgabe Then
            Else
                Vor_Nachname = Vor_Nachname & " (" & TurnSpVg & ")"
            End If
        End If
    End Function

    Public Sub ZeichneLabels()
        Dim i As Short

        Dim Weiss As Drawing.Pen = New Drawing.Pen(System.Drawing.SystemColors.Control)
        Dim Rot As New Drawing.SolidBrush(System.Drawing.Color.Red)
        Dim WhitePen As Drawing.Pen = New Drawing.Pen(System.Drawing.Color.White)
        Dim GrauPen As Drawing.Pen = New Drawing.Pen(System.Drawing.SystemColors.ControlDark)
        Dim Grafik1 As Drawing.Graphics

        Dim cx, CY, LB, RW As Double
        Dim Xtmp, Ytmp As Double
        Dim Oben, Rechts, Zwischen As Double
        Dim x, y As Short
        Dim n As Short
        Dim Feldgroesse As Short
        LabelZahl = CShort(SpinnZeile.Value * SpinnSpalte.Value)

        ' One more row of entries than there are cells, because the horizontal line loop also
        ' records the bottom edge of the last row.
        Feldgroesse = (SpinnZeile.Value + 1) * SpinnSpalte.Value
        ReDim XWerte(Feldgroesse)
        ReDim YWerte(Feldgroesse)
        ReDim XZeil(Feldgroesse)
        ReDim XSpalt(Feldgroesse)

        'Figure-Objekt erzeugen
        Grafik1 = Picture1.CreateGraphics()

        'Zurücksetzen des Koordinatensystems auf 1 Pixel =1 Element
        Grafik1.PageUnit = Drawing.GraphicsUnit.Display ' Pixel
        'Jeden Punkt (default) löschen
        Grafik1.Clear(WhitePen.Color)
        'Jetzt das Panel initialisieren
        LB = Picture1.ClientRectangle.Height - 1 : RW = Picture1.ClientRectangle.Width - 1
        ' Oben is the margin at top and bottom, Rechts the margin at left and right, and Zwischen
        ' the gap between columns; rows have no gap.
        Oben = SpinnOben.Value : Rechts = SpinnRechts.Value : Zwischen = SpinnZwischen.Value

        ' Example: width 401 gives RW 400; with Rechts 10, Zwischen 20 and 3 columns, cx = (400 -
        ' 20 - 40) / 3 ≈ 113.3. Height 301, Oben 10 and 4 rows give CY = 280 / 4 = 70.
        cx = ((RW - 2 * Rechts) - Zwischen * (SpinnSpalte.Value - 1)) / SpinnSpalte.Value
        CY = ((LB - 2 * Oben)) / SpinnZeile.Value
        XZHoehe = CY : XSpalte = cx
        ' Each column draws its own left and right edge, so neighbouring columns leave a
        ' Zwischen-wide gap.
        For x = 1 To SpinnSpalte.Value
            Xtmp = Rechts + cx * (x - 1) + Zwischen * (x - 1)
            Ytmp = Oben
            'Senkrechte Striche von oben bis unten
            Grafik1.DrawLine(GrauPen, CInt(Xtmp), CInt(Ytmp), CInt(Xtmp), CInt(LB - Ytmp))
            Xtmp = Xtmp + cx
            'Senkrechte Striche von oben bis unten
            Grafik1.DrawLine(GrauPen, CInt(Xtmp), CInt(Ytmp), CInt(Xtmp), CInt(LB - Ytmp))
        Next

        ' y runs from 0 to the row count, giving rows+1 horizontal lines; i keeps counting across
        ' them, so entry numbers follow rows, then columns.
        For y = 0 To SpinnZeile.Value
            For x = 1 To SpinnSpalte.Value
                Xtmp = Rechts + cx * (x - 1) + Zwischen * (x - 1)
                Ytmp = Oben + (CY * y)
                'Horizontale Striche von links nach rechts
                Grafik1.DrawLine(GrauPen, CInt(Xtmp), CInt(Ytmp), CInt(Xtmp + cx), CInt(Ytmp))
                i = (i + 1)
                XWerte(i) = Xtmp : YWerte(i) = Ytmp
                XZeil(i) = y + 1 : XSpalt(i) = x
            Next
        Next

        If Picture1Clickx > -1 Then
            Zeil = 0 : Spalt = 0
            For n = 1 To LabelZahl
                ' Bounds are inclusive, so a click exactly on a shared edge selects the
                ' lower-numbered cell, which is found first.
                If Picture1Clickx >= XWerte(n) And Picture1Clickx <= XWerte(n) + XSpalte Then
                    If Picture1Clicky >= YWerte(n) And Picture1Clicky <= YWerte(n) + XZHoehe Then
                        ' With Check1 checked, the bottom row cannot be selected and Zeil and
                        ' Spalt stay 0. Example: 4 rows by 3 columns gives LabelZahl 12, so
                        ' entries 10 to 12 are refused.
                        If Check1.CheckState = System.Windows.Forms.CheckState.Checked And CDec(n) >= CDec(LabelZahl - SpinnSpalte.Value + 1) Then
                            Exit For
                        End If
                        ' The red fill is outlined in the control colour, which sets it apart from
                        ' the grey grid lines.
                        Grafik1.FillRectangle(Rot, XWerte(n), YWerte(n), XSpalte, XZHoehe)
                        Grafik1.DrawRectangle(Weiss, New Rectangle(CInt(XWerte(n)), CInt(YWerte(n)), CInt(XSpalte), CInt(XZHoehe)))
                        Zeil = XZeil(n) : Spalt = XSpalt(n)
                        LabelTreffer = True
                        Exit For
                    End If
                End If
            Next n
        End If
        Grafik1.Dispose()
        GrauPen.Dispose()
        Rot.Dispose()
        WhitePen.Dispose()
        Weiss.Dispose()
        ' Greying runs after the highlight, so the bottom row ends up grey.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then ZeichneGrau()
    End Sub

    Public Sub ZeichneGrau()
        Dim i As Short
        Dim Weiss As Drawing.Pen = New Drawing.Pen(System.Drawing.SystemColors.Control)
        Dim GraBrush As Drawing.SolidBrush = New Drawing.SolidBrush(System.Drawing.Color.DarkGray)
        Dim Grafik1 As Drawing.Graphics

        If Erst = True Then Exit Sub
        'Figure-Objekt erzeugen
        Grafik1 = Picture1.CreateGraphics()

        ' Uses the arrays and sizes from the last ZeichneLabels call and the same bottom-row range
        ' as its selection check, e.g. entries 10 to 12 for a 4 by 3 grid.
        For i = CShort(LabelZahl - SpinnSpalte.Value + 1) To LabelZahl
            Grafik1.FillRectangle(GraBrush, New Rectangle(CInt(XWerte(i)), CInt(YWerte(i)), CInt(XSpalte), CInt(XZHoehe)))
            Grafik1.DrawRectangle(Weiss, New Rectangle(CInt(XWerte(i)), CInt(YWerte(i)), CInt(XSpalte), CInt(XZHoehe)))
        Next i

        Grafik1.Dispose()
        Weiss.Dispose()
        GraBrush.Dispose()
    End Sub
End Class
