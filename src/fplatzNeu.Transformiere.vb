' Handles the entry form for course rating, slope, par and hole lengths. At load it builds the tee
' buttons and 27 sets of per-hole controls, and the layout handlers switch between 18 and 27
' visible columns. Display and storage form a pair: Transformiere fills TCR_Z, TCR_E and TSlope
' from the shared arrays at row PlNr, and the tee-button MouseDown handler writes those boxes back
' into the same arrays. OptionG0 selects the _m arrays and otherwise the _f arrays are used. A
' value of -1000 means "no value" in both directions and shows as empty boxes. Tab key presses are
' routed by hand from the layout options through Combo4 and CheckP(0) or the gender options to
' TCR_Z.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class fplatzNeu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads column LetzterAbschlag - 1 of row PlNr. The stored rating is split across two boxes by
    ''' ZehnerWert and EinerWert, and saving rebuilds it as TCR_Z + TCR_E / 10, so "72" and "4" are
    ''' stored as 72.4. FLoad starts LetzterAbschlag at 1, so the first call reads column 0.
    ''' </summary>
    Public Sub Transformiere()
        If OptionG0.Checked = True Then
            'Anzeige Courserating und Slope
            If Not Wert_CR_m(PlNr, LetzterAbschlag - 1) = -1000.0! Then
                TCR_Z.Text = CStr(ZehnerWert(Wert_CR_m(PlNr, LetzterAbschlag - 1)))
                TCR_E.Text = CStr(EinerWert(Wert_CR_m(PlNr, LetzterAbschlag - 1)))
            Else
                'Falscher Wert
                TCR_Z.Text = ""
                TCR_E.Text = ""
            End If
            ' Slope uses the same -1000 marker, compared here as a whole number.
            If Not Wert_Slope_m(PlNr, LetzterAbschlag - 1) = -1000 Then
                TSlope.Text = CStr(Wert_Slope_m(PlNr, LetzterAbschlag - 1))
            Else
                'Falscher Wert
                TSlope.Text = ""
            End If
        Else
            'Anzeige Courserating und Slope
            If Not Wert_CR_f(PlNr, LetzterAbschlag - 1) = -1000.0! Then
                TCR_Z.Text = CStr(ZehnerWert(Wert_CR_f(PlNr, LetzterAbschlag - 1)))
                TCR_E.Text = CStr(EinerWert(Wert_CR_f(PlNr, LetzterAbschlag - 1)))
            Else
                'Falscher Wert
                TCR_Z.Text = ""
                TCR_E.Text = ""
            End If
            If Not Wert_Slope_f(PlNr, LetzterAbschlag - 1) = -1000 Then
                TSlope.Text = CStr(Wert_Slope_f(PlNr, LetzterAbschlag - 1))
            Else
                'Falscher Wert
                TSlope.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns early while IsInitializing is set. Testing sender.Checked ignores the event raised
    ''' by an option being cleared, and nothing happens while a save holds Eingabestop.
    ''' </summary>
    Private Sub OptionG0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionG0.CheckedChanged
        If IsInitializing Then Exit Sub

        If sender.Checked And Not Eingabestop Then AbschlagClick()

    End Sub
    ''' <summary>
    ''' Acts only when CheckLänge is checked. For each of the 27 boxes it first stores the text into
    ''' row LetzterAbschlag - 1 of Lochlänge, then clears the box and reloads it from row Nr2.
    ''' Saving before loading keeps the edits of the row being left. Example: with LetzterAbschlag 2
    ''' and Laenge(3) showing "350", Lochlänge(1, 3) becomes 350 before the box is refilled from
    ''' Lochlänge(Nr2, 3).
    ''' </summary>
    Public Sub SpeicherLänge(ByVal Nr2 As Short)
        If CheckLänge.Checked = True Then
            Dim I As Short
            For I = 0 To 26
                If LetzterAbschlag > 0 Then
                    ' An empty box leaves the stored length unchanged instead of writing 0, and
                    ' text that Val cannot read is stored as 0. With LetzterAbschlag at 0 there is
                    ' no column to save into, so only the reload runs.
                    If Not Laenge(I).Text = vbNullString Then Lochlänge(LetzterAbschlag - 1, I) = Val(Laenge(I).Text)
                End If
                Laenge(I).Text = ""
                ' A length of 0 or less is shown as an empty box.
                If Lochlänge(Nr2, I) > 0 Then Laenge(I).Text = CStr(Lochlänge(Nr2, I))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Only the option that becomes checked calls AbschlagClick, and it does not do so while a save
    ''' holds Eingabestop.
    ''' </summary>
    Private Sub OptionG1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionG1.CheckedChanged

        If sender.Checked And Not Eingabestop Then AbschlagClick()

    End Sub

    ''' <summary>
    ''' Sets up the 27-column layout. It runs only for the option that became checked, shows par and
    ''' both TVor fields in every column, and shows the length boxes only when CheckLänge is
    ''' checked.
    ''' </summary>
    Private Sub Option27_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option27.CheckedChanged
        If IsInitializing Or Option27.Checked = False Then Exit Sub

        Dim i As Short
        For i = 0 To 26
            LabPar(i).Visible = True
            TPar(i).Visible = True
            TVor1(i).Visible = True
            TVor2(i).Visible = True
            If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
                Laenge(i).Visible = True
            Else
                Laenge(i).Visible = False
            End If
        Next i

        'Full Combo Box
        With Combo4
            ' Combo4 gets two entries built from resource texts and stays enabled, unlike in the
            ' 18-column layout where it is locked.
            .Items.Clear()
            .Items.Add(res("209") & " A, B, C")
            .Items.Add("1., 2., 3. " & res("215"))
            .Enabled = True
            .Refresh()
        End With

        For i = 0 To 26
            LabStrich(i).Visible = True
            TVor2(i).Visible = True
            ' A TVor2 value that Val reads as 0 is blanked, so unfilled second fields show empty.
            If Val(TVor2(i).Text) = 0 Then TVor2(i).Text = ""
        Next i

        ' The three CheckP boxes are shown and enabled. Combo4_KeyPress checks CheckP(0).Enabled
        ' to decide where Tab goes.
        For i = 0 To 2
            With CheckP(i)
                .Visible = True
                .Enabled = True
            End With
        Next i

        ' ZIndex holds the last column index (26 here, 17 in the 18-column layout), while
        ' LadePlatzNeu receives the column count.
        ZIndex = 26
        LadePlatzNeu(27)
        Combo4.SelectedIndex = 0  'Rückgängig auf "A, B, C"
        CenterF(Me, False)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Sets up the 18-column layout. Combo4 gets two identical entries with index 1 selected and is
    ''' disabled, so the user cannot change the choice.
    ''' </summary>
    Private Sub Option18_CheckedChanged1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option18.CheckedChanged
        If IsInitializing Or Option18.Checked = False Then Exit Sub

        With Combo4
            .Items.Clear()
            .Items.Add("1., 2. " & res("215"))
            .Items.Add("1., 2. " & res("215"))
            .SelectedIndex = 1
            .Enabled = False
            .Refresh()
        End With

        Dim i As Short
        For i = 0 To 17
            LabPar(i).Visible = True
            TPar(i).Visible = True
            TVor1(i).Visible = True
            TVor2(i).Visible = False
            If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
                Laenge(i).Visible = True
            Else
                Laenge(i).Visible = False
            End If
        Next i

        ' Columns 18 to 26 are hidden completely, including the length boxes whatever the state of
        ' CheckLänge.
        For i = 18 To 26
            LabPar(i).Visible = False
            TPar(i).Visible = False
            TVor1(i).Visible = False
            TVor2(i).Visible = False
            Laenge(i).Visible = False
        Next i

        ' The "/" separators belong with TVor2, so both are hidden for the first 18 columns.
        For i = 0 To 17
            LabStrich(i).Visible = False
            TVor2(i).Visible = False
        Next i

        ' All three CheckP boxes are hidden and cleared, and then only CheckP(0) is checked again,
        ' which leaves a fixed state for this layout.
        For i = 0 To 2
            CheckP(i).Visible = False
            CheckP(i).CheckState = System.Windows.Forms.CheckState.Unchecked
        Next i
        CheckP(0).CheckState = System.Windows.Forms.CheckState.Checked
        _Label2_0.Text = "1. " & res("215")
        _Label2_1.Text = "2. " & res("215")

        ' ZIndex 17 is the last index of the 18 columns that stay visible.
        ZIndex = 17
        LadePlatzNeu(18)

        CenterF(Me, False)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Me.Focus()


    End Sub

    ''' <summary>
    ''' KeyAscii 9 is the Tab character. Tab from either layout option moves focus to Combo4.
    ''' </summary>
    Private Sub Option18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option18.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 9 Then
            Combo4. _
            Focus()
        End If

    End Sub
    Private Sub Option27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Option27.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 9 Then
            Combo4. _
            Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tab goes to CheckP(0) when it is enabled; otherwise it goes to whichever of OptionG0 and
    ''' OptionG1 is checked.
    ''' </summary>
    Private Sub Combo4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 9 Then
            If CheckP(0).Enabled Then
                CheckP(0).Focus()
                Exit Sub
            End If
            If OptionG0.Checked = True Then
                OptionG0.Focus()
            End If
            If OptionG1.Checked = True Then
                OptionG1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tab from either gender option goes to the rating box TCR_Z.
    ''' </summary>
    Private Sub OptionG0_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles OptionG0.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 9 Then TCR_Z.Focus()
    End Sub
    Private Sub OptionG1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles OptionG1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 9 Then TCR_Z.Focus()
    End Sub

    ''' <summary>
    ''' Saves the rating and slope boxes into the column of the checked tee button. The loop does
    ''' not stop at the first match, so if several buttons were checked the highest index wins. If
    ''' none is checked, nothing is saved. The body matches RB_Tee_MouseDown.
    ''' </summary>
    Private Sub ToolbarItemClicked()
        Dim i, K As Short
        'Einlesen
        Dim initial As Boolean

        For K = LBound(RB_Tee) To UBound(RB_Tee)
            If RB_Tee(K).Checked = True Then
                initial = True
                i = K
            End If
        Next K

        If Not initial Then Exit Sub

        ' While Eingabestop is raised, the gender option handlers do not call AbschlagClick. It is
        ' lowered again once the arrays are written.
        Eingabestop = True

        If OptionG0.Checked = True Then
            'Speichern
            If Val(TCR_Z.Text) > 0 Then
                Wert_CR_m(PlNr, i) = CSng(Val(TCR_Z.Text) + Val(TCR_E.Text) / 10)
            Else
                Wert_CR_m(PlNr, i) = -1000.0!
            End If
            ' FormattedText_Slope decides whether the slope box counts as a value. If it does not,
            ' -1000 is stored. CShort raises an overflow for numbers outside the Short range.
            If FormattedText_Slope() Then
                Wert_Slope_m(PlNr, i) = CShort(Val(TSlope.Text))
            Else
                Wert_Slope_m(PlNr, i) = -1000
            End If
        Else
            'Speichern
            If Val(TCR_Z.Text) > 0 Then
                Wert_CR_f(PlNr, i) = CSng(Val(TCR_Z.Text) + Val(TCR_E.Text) / 10)
            Else
                Wert_CR_f(PlNr, i) = -1000.0!
            End If
            If FormattedText_Slope() Then
                Wert_Slope_f(PlNr, i) = CShort(Val(TSlope.Text))
            Else
                Wert_Slope_f(PlNr, i) = -1000
            End If
        End If
        Eingabestop = False
    End Sub
    ''' <summary>
    ''' MouseDown fires before the click changes Checked, so ÜbertrageWerte runs while the
    ''' previously selected option is still checked. OptionG0_MouseDown below works the same way.
    ''' </summary>
    Private Sub OptionG1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles OptionG1.MouseDown
        ÜbertrageWerte()
    End Sub

    Private Sub OptionG0_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles OptionG0.MouseDown
        ÜbertrageWerte()
    End Sub
    ''' <summary>
    ''' Paints the label as a ForestGreen field with a DarkKhaki strip 15 pixels high across the
    ''' top. The brush is disposed at the end of each paint.
    ''' </summary>
    Private Sub LabelP1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles LabelP1.Paint
        With eventArgs.Graphics
            Dim myBrush As New SolidBrush(Color.DarkKhaki)
            Dim myPen As New Pen(Color.White, 2)

            .Clear(Color.ForestGreen)
            .FillRectangle(myBrush, New Rectangle(0, 0, LabelP1.Width - 1, 15))
            myBrush.Dispose()
            myPen.Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Uses the same drawing as LabelP1, sized to LabelP2.
    ''' </summary>
    Private Sub LabelP2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles LabelP2.Paint
        With eventArgs.Graphics
            Dim myBrush As New SolidBrush(Color.DarkKhaki)
            Dim myPen As New Pen(Color.White, 2)

            .Clear(Color.ForestGreen)
            .FillRectangle(myBrush, New Rectangle(0, 0, LabelP2.Width - 1, 15))
            myBrush.Dispose()
            myPen.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Uses the same drawing as LabelP1, sized to LabelP3.
    ''' </summary>
    Private Sub LabelP3_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles LabelP3.Paint

        With eventArgs.Graphics
            Dim myBrush As New SolidBrush(Color.DarkKhaki)
            Dim myPen As New Pen(Color.White, 2)

            .Clear(Color.ForestGreen)
            .FillRectangle(myBrush, New Rectangle(0, 0, LabelP3.Width - 1, 15))
            myBrush.Dispose()
            myPen.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' When MFlag is 12, the form is not disposed and FStart keeps its TopMost setting. FLoad also
    ''' disables Mnu_Plätze for that flag.
    ''' </summary>
    Private Sub fplatzNeu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Schliesst ... für TTee
        If MFlag <> 12 Then
            FStart.TopMost = False
            Me.Dispose()
        End If
    End Sub

    Private Sub fplatzNeu_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' F1 opens help for HelpContextID, which FLoad sets to 1510.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            WinHelp(Me, HelpContextID)
        End If
    End Sub
    Private Sub fplatzNeu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Leave
    End Sub

    ''' <summary>
    ''' FLoad must run first so that all control arrays exist before Mnu_Neu's Click handler runs
    ''' through PerformClick.
    ''' </summary>
    Private Sub fplatzNeu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FLoad()
        Mnu_Neu.PerformClick()
    End Sub
    ''' <summary>
    ''' Sets the captions from res, creates the tee buttons and 27 sets of per-hole controls, and
    ''' wires their shared handlers. It then sets the starting state: row PlNr 0, ZIndex 17,
    ''' OptionG0 checked and LetzterAbschlag 1.
    ''' </summary>
    Public Sub FLoad()
        Dim VgFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)

        Dim i As Short
        CenterF(Me, False)
        Me.Tag = ""
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        PlatzChange = False
        UnloadperCommand = False

        Me.Text = res(841) '"Platz"

        Mnu_Plätze.Text = res(1148) '"Plätze"
        Mnu_Hilfe.Text = res(20) 'Hilfe
        Button1.Text = res(2)

        Mnu_Neu.Text = res("251") '"Neu (F4)"
        Mnu_Ändern.Text = res("249") '"Ändern"
        Mnu_Löschen.Text = res("250")    '"Löschen (F8)"
        Mnu_Anzeigen.Text = res("248")     '"Anzeigen"

        Label5.Text = res("253")  '"Platzauswahl:"
        Option9.Text = res("254")   '"9"
        Option18.Text = res("255")  '"18"
        Option27.Text = res("256")  '"2*18"
        CheckLänge.Text = res("257") '"Länge eingeben"

        _Frame1_0.Text = res("258")  '"Court Rating | Slope"
        _Label1_1.Text = res("259")  '";   Abschlag:"
        OptionG0.Text = res("261")  '"  Herren"
        OptionG1.Text = res("262")    '"  Damen"

        If MFlag = 12 Then Mnu_Plätze.Enabled = False

        'Toolbar
        For i = LBound(RB_Tee) To UBound(RB_Tee)
            ' Each tee button is a RadioButton drawn as a button inside Panel2, so they form one
            ' group. They are placed 28 pixels apart, e.g. i = 2 sits at x 56 with TabIndex 24 and
            ' shows image 2 of FStart.IL_TeesKreuz.
            RB_Tee(i) = New Windows.Forms.RadioButton()
            With RB_Tee(i)
                .Parent = Panel2
                .Appearance = System.Windows.Forms.Appearance.Button
                .AutoSize = True
                .BackColor = System.Drawing.SystemColors.Control
                .Checked = False
                .FlatStyle = System.Windows.Forms.FlatStyle.Popup
                .ImageIndex = i
                .ImageList = FStart.IL_TeesKreuz
                .Size = New System.Drawing.Size(22, 22)
                .Margin = New System.Windows.Forms.Padding(4)
                .Location = New System.Drawing.Point(i * 28, 1)
                .TabIndex = 22 + i
                .TabStop = True
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
                .UseVisualStyleBackColor = False
                ' All buttons share the same handlers. RB_Tee_MouseDown saves the boxes into the
                ' tee that is still checked, before the click moves the selection.
                AddHandler .CheckedChanged, AddressOf RB_Tee_CheckedChanged
                AddHandler .MouseDown, AddressOf RB_Tee_MouseDown

            End With
        Next

        ' The CheckP array points to the three designer check boxes. Tag holds each index so the
        ' shared MouseUp and MouseDown handlers can tell them apart.
        CheckP(0) = _CheckP_0

        CheckP(1) = _CheckP_1

        CheckP(2) = _CheckP_2

        For i = 0 To 2

            With CheckP(i)
                .Tag = i
                AddHandler .MouseUp, AddressOf CheckP_MouseUp
                AddHandler .MouseDown, AddressOf CheckP_MouseDown
            End With
        Next

        Comb = 0
        'Hintergrund Labels blau- und Pfeilausrichtung nach unten
        LastDS = 1
        PlNr = 0
        ZIndex = 17
        ' Each of the 27 columns gets its own controls, parented to the form and brought to the
        ' front. No locations are set here.
        For i = 0 To 26
            'create array controls
            LabPar(i) = New System.Windows.Forms.Label
            With LabPar(i)
                .Parent = Me
                .AutoSize = False
                .Visible = False
                .BackColor = System.Drawing.Color.White
                .Cursor = System.Windows.Forms.Cursors.Default
                .Size = New System.Drawing.Size(3, 21)
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .ForeColor = System.Drawing.Color.White
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .BringToFront()

            End With
            'create array controls
            IndexLOben(i) = New System.Windows.Forms.Label
            With IndexLOben(i)
                .Parent = Me
                .AutoSize = True
                .Visible = True
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .BackColor = System.Drawing.Color.ForestGreen
                .Cursor = System.Windows.Forms.Cursors.Default
                .Size = New System.Drawing.Size(61, 17)
                .ForeColor = System.Drawing.Color.White
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Tag = i
                .BringToFront()
            End With

            'create array controls
            LabStrich(i) = New System.Windows.Forms.Label
            With LabStrich(i)
                .Parent = Me
                .AutoSize = True
                .Visible = False
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .BackColor = System.Drawing.Color.ForestGreen
                .Cursor = System.Windows.Forms.Cursors.Default
                .Size = New System.Drawing.Size(12, 17)
                .ForeColor = System.Drawing.Color.White
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Text = "/"
                .Tag = i
                .BringToFront()
            End With

            'create array controls
            TLoch(i) = New System.Windows.Forms.TextBox
            ' TLoch boxes take two characters and are skipped by Tab.
            With TLoch(i)
                .Parent = Me
                .Visible = True
                .AcceptsReturn = True
                .BackColor = System.Drawing.Color.LightSeaGreen
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .Cursor = System.Windows.Forms.Cursors.IBeam
                .ForeColor = System.Drawing.Color.White
                .MaxLength = 2
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Size = New System.Drawing.Size(20, 17)
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .TabStop = False
                .BringToFront()
                AddHandler .MouseDown, AddressOf TLoch_MouseDown
                AddHandler .Leave, AddressOf TLoch_Leave
                AddHandler .KeyPress, AddressOf TLoch_KeyPress
            End With

            'create array controls
            TPar(i) = New System.Windows.Forms.TextBox
            ' Per-column field widths: TPar takes one character, TVor2 and TVor1 take two, and
            ' Laenge takes three.
            With TPar(i)
                .Parent = Me
                .Visible = True
                .AcceptsReturn = True
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = System.Windows.Forms.Cursors.IBeam
                .ForeColor = System.Drawing.SystemColors.WindowText
                .Margin = New System.Windows.Forms.Padding(4)
                .MaxLength = 1
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Size = New System.Drawing.Size(23, 22)
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .BringToFront()
                AddHandler .Click, AddressOf TPar_Click
                AddHandler .Enter, AddressOf TPar_Enter
                AddHandler .KeyDown, AddressOf TPar_KeyDown
                AddHandler .KeyPress, AddressOf TPar_KeyPress
            End With

            'create array controls
            TVor2(i) = New System.Windows.Forms.TextBox
            With TVor2(i)
                .Parent = Me
                .Visible = True
                .BringToFront()

                .AcceptsReturn = True
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = System.Windows.Forms.Cursors.IBeam
                .ForeColor = System.Drawing.SystemColors.WindowText
                .Margin = New System.Windows.Forms.Padding(4)
                .MaxLength = 2
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Size = New System.Drawing.Size(23, 22)
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .BringToFront()
                AddHandler .Click, AddressOf TVor2_Click
                AddHandler .Enter, AddressOf TVor2_Enter
                AddHandler .KeyDown, AddressOf TVor2_KeyDown
                AddHandler .KeyPress, AddressOf TVor2_KeyPress
                AddHandler .Leave, AddressOf TVor2_Leave
            End With

            'create array controls
            TVor1(i) = New System.Windows.Forms.TextBox
            With TVor1(i)
                .Parent = Me
                .Visible = True
                .AcceptsReturn = True
                .BringToFront()
                .BackColor = System.Drawing.SystemColors.Window
                .Cursor = System.Windows.Forms.Cursors.IBeam
                .ForeColor = System.Drawing.SystemColors.WindowText
                .Margin = New System.Windows.Forms.Padding(4)
                .MaxLength = 2
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Size = New System.Drawing.Size(23, 22)
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .BringToFront()
                AddHandler .Click, AddressOf TVor1_Click
                AddHandler .Enter, AddressOf TVor1_Enter
                AddHandler .KeyDown, AddressOf TVor1_KeyDown
                AddHandler .KeyPress, AddressOf TVor1_KeyPress
            End With
            'create array controls
            'Hinr. Turn.
            Laenge(i) = New System.Windows.Forms.TextBox
            ' Length boxes start hidden until a layout handler shows them with CheckLänge checked.
            ' Tag holds the column index.
            With Laenge(i)
                .Parent = Me
                .Visible = False
                .AcceptsReturn = True
                .BackColor = System.Drawing.Color.Yellow
                .Cursor = System.Windows.Forms.Cursors.IBeam
                .ForeColor = System.Drawing.SystemColors.WindowText
                .Margin = New System.Windows.Forms.Padding(4)
                .MaxLength = 3
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .Size = New System.Drawing.Size(32, 23)
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .Tag = i
                .BringToFront()
                AddHandler .Click, AddressOf Laenge_Click
                AddHandler .Enter, AddressOf Laenge_Enter
                AddHandler .KeyDown, AddressOf Laenge_KeyDown
                AddHandler .KeyPress, AddressOf Laenge_KeyPress
            End With
        Next i

        'Default
        OptionG0.Checked = True

        HelpContextID = 1510
        'Full Combo Box
        With Combo4
            .Items.Clear()
            .Items.Add(res("209") & " A, B, C")
            .Items.Add("1., 2., 3. " & res("215"))
        End With

        ' LetzterAbschlag 1 makes Transformiere and SpeicherLänge start from column 0.
        LetzterAbschlag = 1
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs before the clicked button becomes checked, so i is the tee being left, and its rating
    ''' and slope are saved before the new tee is shown. The rules match ToolbarItemClicked: the
    ''' highest checked index wins, nothing happens when no tee is checked, and missing values
    ''' become -1000.
    ''' </summary>
    Private Sub RB_Tee_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim i, K As Short
        'Einlesen
        Dim init As Boolean

        For K = LBound(RB_Tee) To UBound(RB_Tee)
            If RB_Tee(K).Checked = True Then
                init = True
                i = K
            End If
        Next K

        If Not init Then Exit Sub

        Eingabestop = True

        ' Target arrays are _m when OptionG0 is checked and _f otherwise, matching what
        ' Transformiere displays.
        If OptionG0.Checked = True Then
            'Speichern
            If Val(TCR_Z.Text) > 0 Then
                Wert_CR_m(PlNr, i) = CSng(Val(TCR_Z.Text) + Val(TCR_E.Text) / 10)
            Else
                Wert_CR_m(PlNr, i) = -1000.0!
            End If
            If FormattedText_Slope() Then
                Wert_Slope_m(PlNr, i) = CShort(Val(TSlope.Text))
            Else
                Wert_Slope_m(PlNr, i) = -1000
            End If
        Else
            'Speichern
            If Val(TCR_Z.Text) > 0 Then
                Wert_CR_f(PlNr, i) = CSng(Val(TCR_Z.Text) + Val(TCR_E.Text) / 10)
            Else
                Wert_CR_f(PlNr, i) = -1000.0!
            End If
            If FormattedText_Slope() Then
                Wert_Slope_f(PlNr, i) = CShort(Val(TSlope.Text))
            Else
                Wert_Slope_f(PlNr, i) = -1000
            End If
        End If
        Eingabestop = False
    End Sub
End Class
