' Prepares the four-ball results form for use: it localizes captions from res, wires the class and
' exit menu items, reads the single tournament record from Datum.dat and uses its flags to enable
' or disable menus and toolbar buttons. It then builds the grids, combo boxes and a header strip
' of coloured panels with text labels, and fills List2 with age classes from the database. F_Load
' depends on Erstelle_ToolBar having added the toolbar buttons before they are disabled, and on
' Grid1 existing before LabelF(4) and Grid2 take its width and column count. Mnu_11 is shared by
' F_Load, Reinige_Menü and Mnu_11_Click. In team mode, F_Load steps the class and gender combo
' boxes through their entries, with the flags ErsterStart and FlagM set around each change.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled in by F_Load with the client height left between Grid1's top and the status bar.
    ''' </summary>
    Private GridHeight As Long

    ''' <summary>
    ''' Set only in F_Load, and True only when Galleria.dat exists in the DATEN folder under UrPfad.
    ''' </summary>
    Private Galleria As Boolean
    ''' <summary>
    ''' F_Load fills only slots 1, 2 and 4, so slots 0 and 3 stay Nothing; the slot number is also
    ''' each item's Tag.
    ''' </summary>
    Private Mnu_11(4) As System.Windows.Forms.ToolStripMenuItem
    Private toolStripButton1 As New System.Windows.Forms.ToolStripButton
    Private toolStripButton2 As New System.Windows.Forms.ToolStripButton
    Private toolStripButton3 As New System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Slots 0, 2 and 4 become green header panels; slots 1 and 3 become 2-pixel white dividers
    ''' between them.
    ''' </summary>
    Private LabelF(4) As System.Windows.Forms.Label

    Public Sub F_Load()

        Dim schwarz, rot As Integer
        Dim Datum As DatumTyp
        Dim i, x, y As Short
        Dim s, t As String
        Dim vwText, verband As String
        Dim Stechen As New Stechen
        Dim xf8 As New Font("Microsoft Sans Serif", 8.25)
        Dim zf8 As New Font("Microsoft Sans Serif", 8.25, System.Drawing.FontStyle.Bold)
        Dim sz As New SizeF

        If Zocker Then ZockerToolStripMenuItem.Visible = True
        _Label1_1.Text = res(151) & ":"
        Label2.Text = res(145) & ":"
        _Label1_6.Text = res(165) & ":"
        _Label1_0.Text = res(518)
        Mnu_10.Text = res(520)
        _Mnu_11_1.Text = res(187)
        _Mnu_11_2.Text = res(188)
        _Mnu_11_4.Text = res(2)
        Mnu_30.Text = res(521)
        Mnu_31.Text = res(522)
        Mnu_32.Text = res(523)
        Mnu_20.Text = res(307)
        Mnu_Sieger.Text = res(514)
        Mnu_Sonder.Text = res(1079)
        Mnu_11(1) = _Mnu_11_1
        Mnu_11(2) = _Mnu_11_2
        Mnu_11(4) = _Mnu_11_4
        ' Slot 3 is skipped because it holds no item. Each item's Tag stores its slot, which lets
        ' Mnu_11_Click find the item again from the sender.
        For i = 1 To 4
            Select Case i
                Case 1, 2, 4
                    With Mnu_11(i)
                        .Tag = i
                        AddHandler .Click, AddressOf Mnu_11_Click
                    End With
            End Select
        Next

        ZockerToolStripMenuItem.Visible = Zocker
        Me.Height = FormMaxHöhe() - 10

        ' ErsterStart is True for the rest of loading; only the team-mode pass near the end clears
        ' it briefly around changes to the class combo box.
        ErsterStart = True
        Cursor.Current = Cursors.WaitCursor
        Galleria = False
        If Exists(UrPfad & "DATEN\Galleria.dat") Then Galleria = True

        AltKlasse = ""
        NetKlasse = ""
        SpArt = ""
        Golfplatz = ""

        HelpContextID = 1100

        Erstelle_ToolBar()

        ' Reads record 1 of a random-access file whose record length is the size of DatumTyp. The
        ' relative path is resolved against the current directory, and file number 1 is closed
        ' right away so it can be used again elsewhere.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        FileClose(1)
        ' This has to come after Erstelle_ToolBar, because Toolbar1.Items(0) exists only once that
        ' method has added the buttons.
        If Datum.Resultonly Then
            Mnu_30.Enabled = False
            Toolbar1.Items(0).Enabled = False
        End If

        ' The date is compared as a yyyymmdd string, so text order matches date order: "20111231"
        ' selects res(501) and CSA, while "20120101" selects res(502) and CBA.
        CSA_String = IIf(Datum.Datum < "20120101", res(501) & " ", res(502) & " ")
        Mnu_CSA.Text = IIf(Datum.Datum < "20120101", "&CSA-" & res(503), "&CBA-" & res(503))

        If Datum.Mannschaft Then
            Mnu_Sieger.Enabled = False
            Toolbar1.Items(2).Enabled = False
        End If

        t = "90#4Image,900#Ziffern1,"
        Dim b As Boolean = False
        ErstelleDgv(Grid3, Grid3.Width, t, b)
        With Grid3
            .ColumnHeadersVisible = False
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
        End With
        ladeBilder()
        Ini_Liste()
        ' The height of one line of 8.25-point text sets the size of the header strip: each panel
        ' is 2.5 lines plus 2 pixels tall, and each text label is one line tall.
        Dim g As Graphics = Me.CreateGraphics
        sz = g.MeasureString("T", xf8)
        g.Dispose()
        With ComboWertung
            .Items.Add(res(58))
            .Items.Add(res(57))
        End With

        FülleClubs()
        With ComboKlasse
            .Items.Add(res(187))
            .Items.Add(res(188))
        End With

        ' Team tournaments relabel _Label1_1 in bold and fill team names; individual tournaments
        ' fill the three gender entries and select the first entry in both combo boxes.
        If Datum.Mannschaft Then
            With _Label1_1
                .Text = res(189)
                .Font = zf8
            End With
            FülleMannschaften()
        Else
            With ComboGeschlecht
                .Items.Add(res(142))
                .Items.Add(res(143))
                .Items.Add(res(144))
            End With
            ComboGeschlecht.SelectedIndex = 0
            ComboKlasse.SelectedIndex = 0
        End If

        ComboClub.SelectedIndex = 0

        ' List2 is filled in ascending Altervon order, so its index follows the age order of the
        ' classes. The reader is closed before the shared command object is used again.
        command.CommandText = "SELECT Langform, Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " ORDER BY Altervon ASC;"
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            List2.Items.Add(dataReader.Item("Langform"))
        Loop
        dataReader.Close()

        List2.SelectedIndex = -1
        List3.Items.Clear()
        ' List3 ends up with seven entries: six empty ones, then "Pro".
        For i = 0 To 5
            List3.Items.Add("")
        Next
        List3.Items.Add("Pro")
        List3.SelectedIndex = -1

        If DemoVers Then
            Mnu_20.Enabled = False
            Toolbar1.Items(1).Enabled = False
        End If

        ComboGeschlecht.Visible = True
        If FlagP = 0 Then
            Me.Text = "[ " & TurnierName() & " - " & RTrim(Datum.Turnier) & " ] " & res(504)
        End If
        ' The Height set here overrides the 17 given by Size. For example, if sz.Height is 14,
        ' each panel is 2.5 × 14 + 2 = 37 pixels tall.
        For i = 0 To 4
            LabelF(i) = New System.Windows.Forms.Label()
            With LabelF(i)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 255, 192))
                .Cursor = Cursors.Default
                .Font = New Font("Microsoft Sans Serif", 8.25)
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .Size = New System.Drawing.Size(51, 17)
                .Top = Toolbar1.Top + Toolbar1.Height
                .Height = 2.5 * sz.Height + 2
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                .BringToFront()
            End With
        Next

        ' Panel 0 covers x 5 to 235, divider 1 sits at 236, panel 2 starts at 238 and is 250 wide,
        ' and divider 3 sits at 488.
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
        Next

        With Grid1
            .Left = 4
            .Width = ComboKlasse.Left - 12
        End With

        ' Grid1's width has to be set before this point. With Grid1.Left = 4, the panel's right
        ' edge is Grid1.Width + 3, which is one pixel inside Grid1's right edge.
        With LabelF(4)
            .Left = LabelF(2).Left + LabelF(2).Width + 2
            .Width = Grid1.Width - .Left + 3
        End With

        ' LabelS(0) and LabelS(1) form the top and bottom rows of panel 0; slots 2 and 3 do the
        ' same for panel 2, and slots 4 and 5 for panel 4.
        For i = 0 To 5
            LabelS(i) = New System.Windows.Forms.Label()
            With LabelS(i)
                .Parent = Me
                .AutoSize = True
                .Visible = True
                .BackColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 255, 192))
                .Cursor = Cursors.Default
                .Font = New Font("Microsoft Sans Serif", 8.25)
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                .BringToFront()
            End With
        Next
        rot = 2
        schwarz = 2
        y = Grid1.Left + rot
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
            ' Bottom row position: panel top plus panel height, minus one text line, minus 2. With
            ' a 37-pixel panel and a 14-pixel line, it starts 21 pixels below the panel top.
            .Top = LabelF(0).Top + LabelF(0).Height - sz.Height - 2
            .AutoSize = False
            .Width = LabelF(0).Width - 2
            .Height = sz.Height
            .BringToFront()
        End With

        With LabelS(2)
            .Left = LabelF(2).Left + 1
            .Top = LabelS(0).Top
            .Height = sz.Height
        End With

        With LabelS(3)
            .Left = LabelF(2).Left + 1
            ' All LabelF panels share one Top, so using LabelF(1).Top here gives the same row as
            ' using LabelF(0).Top.
            .Top = LabelF(1).Top + LabelF(0).Height - sz.Height - 2
            .Height = sz.Height
        End With

        With LabelS(4)
            .Left = LabelF(4).Left + 1
            .Top = LabelS(0).Top
            .AutoSize = False
            .Width = LabelF(4).Width - 2
            .Height = sz.Height
        End With

        With LabelS(5)
            .AutoSize = False
            .Left = LabelF(4).Left + 1
            .Top = LabelF(1).Top + LabelF(0).Height - sz.Height - 2
            .Width = LabelF(4).Width - 2
            .Height = sz.Height
        End With

        s = "700#StVg.4"
        t = "600#Rang4,2800#Spieler1,2200#Heimatclub1," & s & ",900#SpVg.4,1100#4,"
        ErstelleDgv(Grid1, 8916, t, False)
        With Grid1
            ' Grid1 starts one pixel below the header panels and fills the remaining height down
            ' to the status bar.
            .Top = LabelF(0).Top + LabelF(0).Height + 1
            GridHeight = Me.ClientRectangle.Height - .Top - StatusBar1.Height - 1
            .Height = GridHeight
            AddHandler .CellPainting, AddressOf dgvCpG1
            .Columns(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Highlight
        End With

        ' pos is the vertical gap between List2 and List3. ÜberS is the space left over once Grid3
        ' is placed that same gap below List3. If it is negative, for example -20, List3 shrinks
        ' by 20 pixels and Grid3 and _Label1_0 move up by 20.
        Dim pos As Short = List3.Top - (List2.Top + List2.Height)
        Dim ÜberS As Short
        ÜberS = Me.ClientRectangle.Height - List3.Top - List3.Height - pos - Grid3.Height - StatusBar1.Height - 1
        If ÜberS < 0 Then
            List3.Height = List3.Height + ÜberS
            Grid3.Top = Grid3.Top + ÜberS
            _Label1_0.Top = _Label1_0.Top + ÜberS
        End If

        With Grid2
            ' This relies on ErstelleDgv having already built Grid1's columns above.
            .ColumnCount = Grid1.ColumnCount
            AddHandler .CellPainting, AddressOf dgvCpG2
        End With

        ' The header labels are positioned again here after Toolbar1 is brought to the front, and
        ' this pass also sets their texts.
        rot = 2
        schwarz = 2
        y = Grid1.Left + rot
        Toolbar1.BringToFront()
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
            .Top = LabelF(0).Top + LabelF(0).Height - sz.Height - 2
            .AutoSize = False
            .Width = LabelF(0).Width - 2
            .Height = sz.Height
            vwText = IIf(Datum.vw, res(505), res(506))
            .Text = RTrim(Datum.Turnier) & " · " & vwText & " · " & SchreibDat(Datum.Datum, False)
            .BringToFront()
        End With

        With LabelS(2)
            .Left = LabelF(2).Left + 1
            .Top = LabelS(0).Top
            .Height = sz.Height
            ' For dates before 2016, the association name and the CSA value are added to the
            ' tournament type; from 2016 on, only the type is shown.
            verband = IIf(Datum.Datum < "20120101", "CSA", "CBA")
            If Datum.Datum < "20160101" Then
                .Text = res(39) & ": " & Turnierart(Datum.Turnierart, Nothing) & " · " & verband & ": " & SchreibCSA(Datum.Datum, Datum.CSA, True)
            Else
                .Text = res(39) & ": " & Turnierart(Datum.Turnierart, Nothing)
            End If
        End With

        With LabelS(3)
            .Left = LabelF(2).Left + 1
            .Top = LabelF(1).Top + LabelF(0).Height - sz.Height - 2
            .Height = sz.Height
        End With

        With LabelS(4)
            .Left = LabelF(4).Left + 1
            .Top = LabelS(0).Top
            .AutoSize = False
            .Width = LabelF(4).Width - 2
            .Height = sz.Height
        End With

        With LabelS(5)
            .AutoSize = False
            .Left = LabelF(4).Left + 1
            .Top = LabelF(1).Top + LabelF(0).Height - sz.Height - 2
            .Width = LabelF(4).Width - 2
            .Height = sz.Height
        End With

        ' Type 0 selects the second scoring entry, and any other type selects the first. The combo
        ' box becomes visible only when Team_Einzel is true for the type and the tournament is not
        ' a team event.
        ComboWertung.Visible = False
        If Datum.Turnierart = 0 Then
            ComboWertung.SelectedIndex = 1
        ElseIf Team_Einzel(Datum.Turnierart) Then
            ComboWertung.SelectedIndex = 0
            ComboWertung.Visible = IIf(Datum.Mannschaft, False, True)
        Else
            ComboWertung.SelectedIndex = 0
        End If

        ' When FlagP is 2, the HTML output is produced and loading stops, which skips the team
        ' pass and CenterF.
        If FlagP = 2 Then
            SiegerehrungHTML(True, 0)
            Exit Sub
        End If

        ' Each assignment to SelectedIndex that changes the index raises that combo box's change
        ' event. For each class (index 0, then 1), gender is reset to 0 with FlagM False, the
        ' class is changed with ErsterStart False, and then genders 1 up to Count - 2 are selected
        ' with FlagM True. The last gender entry is not visited. The variables schwarz and rot are
        ' reused here as loop counters.
        If Datum.Mannschaft Then
            s = "M_Mannschaft.dat"
            Tod(s)
            For schwarz = 0 To 1
                FlagM = False
                ComboGeschlecht.SelectedIndex = 0
                ErsterStart = False
                ComboKlasse.SelectedIndex = schwarz
                ErsterStart = True
                FlagM = True
                For rot = 1 To ComboGeschlecht.Items.Count - 2
                    ComboGeschlecht.SelectedIndex = rot
                Next
            Next
            ErsterStart = True : FlagM = False
            ComboGeschlecht.SelectedIndex = 0
            FlagM = True
            ComboKlasse.SelectedIndex = 0
        End If

        CenterF(Me, False)
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub dgvCpG1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(Grid1, e, arrG1)
    End Sub

    Private Sub dgvCpG2(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        CellPainting(Grid2, e, arrG2)
    End Sub

    ''' <summary>
    ''' Checks only Mnu_11(NR) among slots 1 and 2. An NR outside 1..2 leaves both unchecked, and NR
    ''' itself is not changed.
    ''' </summary>
    Public Sub Reinige_Menü(ByRef NR As Short)

        Dim i As Short

        For i = 1 To 2
            If i = NR Then
                Mnu_11(i).Checked = True
            Else
                Mnu_11(i).Checked = False
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Adds the three buttons in order, so Items(0..2) carry Tags "1" to "3". The third button uses
    ''' image 3, not image 2.
    ''' </summary>
    Public Sub Erstelle_ToolBar()

        Toolbar1.ImageList = ImageList1
        Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {toolStripButton1, toolStripButton2, toolStripButton3})

        With Toolbar1.Items(0)
            .Tag = "1"
            .Image = ImageList1.Images(0)
            .ToolTipText = res(515)
            .DisplayStyle = ToolStripItemDisplayStyle.Image
        End With

        With Toolbar1.Items(1)
            .Tag = "2"
            .Image = ImageList1.Images(1)
            .ToolTipText = res(513)
            .DisplayStyle = ToolStripItemDisplayStyle.Image
        End With

        With Toolbar1.Items(2)
            .Tag = "3"
            .Image = ImageList1.Images(3)
            .ToolTipText = res(514)
            .DisplayStyle = ToolStripItemDisplayStyle.Image
        End With

    End Sub

    ''' <summary>
    ''' Clears FStart's TopMost setting, refreshes its toolbar, hides FScore, and then releases this
    ''' form.
    ''' </summary>
    Private Sub FVierer_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        With FStart
            .TopMost = False
            .PruefToolbar()
        End With
        FScore.Hide()
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' The Tag is converted to Short implicitly. For slots 1 and 2, both items are unchecked first;
    ''' the item is then checked only if its text, passed through ExUndMenu, matches a ComboKlasse
    ''' entry, and selecting that entry raises the combo box's change event. If no entry matches,
    ''' both items stay unchecked.
    ''' </summary>
    Private Sub Mnu_11_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim TagNr, j As Short
        Dim tsm As ToolStripMenuItem

        tsm = CType(sender, ToolStripMenuItem)
        TagNr = tsm.Tag
        Select Case TagNr
            Case 1, 2
                Mnu_11(1).Checked = False
                Mnu_11(2).Checked = False
                For j = 0 To ComboKlasse.Items.Count - 1
                    If ExUndMenu(Mnu_11(TagNr).Text) = ComboKlasse.Items(j).ToString Then
                        ComboKlasse.SelectedIndex = j
                        Mnu_11(TagNr).Checked = True
                        Exit For
                    End If
                Next j
            Case 4
                Me.Close()
        End Select

    End Sub

    Private Sub Mnu_20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mnu_20.Click
        'Viererdruck
        ViererDruck()
    End Sub

End Class
