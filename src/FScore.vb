' Builds the 18-hole layout of a scorecard form. It sizes the window, places the buttons, creates
' per-hole label and text box arrays at run time, and lays them out in two blocks of nine rows
' side by side. Subtotal, total, handicap and net rows go under the right block. Every horizontal
' position comes from two block origins and two column widths, so one block's geometry serves both
' halves by swapping the base x. The counter ap lets controls be created and placed only on the
' first call, while window size, button and NR/NA/DQ sizing are redone on every call.
Partial Friend Class FScore
    Inherits System.Windows.Forms.Form
#Region "Lade18"
    ''' <summary>
    ''' Sets zeichne to 18 and Zahllöcher to 17. Zahllöcher is the highest array index, so every
    ''' per-hole loop covers 18 entries, 0 through 17. Before this runs, label7 must hold indices up
    ''' to 13, and label5, label2, PB, PN, Vor, Par, netto, Strich and Score up to Zahllöcher.
    ''' </summary>
    Public Sub Lade18()
        Dim xx As Short, x1 As Short, x2 As Short, y1 As Short, y2 As Short, z As Short, p As Short, xOff As Short
        Dim SF As New Font("Microsoft Sans Serif", 7)
        Dim SFB As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Dim ZRInY As Short, XXL As Short, SPB As Short
        Dim xPPkt As Short, xPar As Short, xSco As Short, ySpaceScore As Short
        ' Pixel layout constants. ZRInY is the y of the first summary row under the grid, x1 and
        ' x2 are the left edges of the front and back blocks, xPar is the width of the four narrow
        ' columns, xSco the width of the wider columns from Score on, and ySpaceScore the row
        ' pitch.
        ZRInY = 363
        XXL = 302
        y1 = 67
        x1 = 33
        x2 = 417
        xPPkt = 5
        xPar = 35
        xSco = 46
        ySpaceScore = 30
        zeichne = 18
        Zahllöcher = 17
        ' The form has a fixed size. The button rows and the right-aligned label5(5)/label5(6) are
        ' computed from these values, so changing them moves those controls too.
        Me.Height = 573
        Me.Width = 775
        With Command4
            ' Both buttons sit 20 px above the bottom of the client area. Command4 is centred in
            ' the right half of the width: with a 75 px button, Left = 387.5 + 156.25 = 543.75,
            ' stored as 544.
            .Top = Me.ClientSize.Height - .Height - 20
            .Left = Me.Width / 2 + (Me.Width / 2 - Command4.Width) / 2
        End With
        With Command1
            .Top = Me.ClientSize.Height - .Height - 20
            ' Same centring formula without the half-width offset, so Command1 is centred in the
            ' left half.
            .Left = (Me.Width / 2 - Command1.Width) / 2
        End With
        ' NR, NA and DQ are sized on every call, before the ap guard. Their placement further down
        ' reads .Width, so it depends on this.
        With NR
            .Width = 31
            .Height = 20
        End With
        With NA
            .Width = 31
            .Height = 20
        End With
        With DQ
            .Width = 31
            .Height = 20
        End With
        ' ap counts calls, and from the second call on the method stops here. The dynamic labels
        ' and text boxes are therefore built, positioned and wired to handlers only once. Without
        ' this guard, each call would add another full set of controls to the form and overwrite
        ' the array entries.
        ap += 1
        If ap > 1 Then Exit Sub
        z = 0
        ' Fourteen header labels, seven per block. Indices 0–6 head the front nine and 7–13 the
        ' back nine, in the same column order.
        For z = 0 To 13
            label7(z) = New Label
            With label7(z)
                .Parent = Me
                .AutoSize = True
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, _
                    System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.TopCenter
                .BringToFront()
            End With
        Next
        ' Header captions. Localized texts come from res by key, while "Par", "Score" and "P.N."
        ' are literal. Both blocks get identical captions.
        label7(0).Text = res("490") : label7(1).Text = "Par" : label7(2).Text = res("489") : label7(3).Text = "Score" : label7(4).Text = res("491") : label7(5).Text = res("492") : label7(6).Text = "P.N."
        label7(7).Text = res("490") : label7(8).Text = "Par" : label7(9).Text = res("489") : label7(10).Text = "Score" : label7(11).Text = res("491") : label7(12).Text = res("492") : label7(13).Text = "P.N."
        _Label3_13.Text = res("445")   'Hcp
        _Label3_12.Text = res("188")   'Gesamt Std. Plus oder Minus Credits
        _Label3_14.Text = res("187") '"Netto"
        Command4.Text = res("2") '"Close"
        y2 = 7
        SPB = 96
        ' xOff picks which seven header labels are placed, and p is that block's left edge. Each
        ' header x lines up with its data column: the Score header of the front block lands at 33
        ' + 4*35 = 173, and every header sits at y = 67 + 5 = 72.
        For xx = 0 To 1 'Beschriftung(e) der Tabelle
            If xx = 0 Then : p = x1 : xOff = 0
            Else : xOff = 7 : p = x2
            End If
            label7(0 + xOff).SetBounds(p + y2 - 2, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(1 + xOff).SetBounds(p + xPar + 2, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(2 + xOff).SetBounds(p + 2 * xPar + 2, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(3 + xOff).SetBounds(p + 4 * xPar, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(4 + xOff).SetBounds(p + 4 * xPar + xSco, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(5 + xOff).SetBounds(p + 4 * xPar + 2 * xSco + 5, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
            label7(6 + xOff).SetBounds(p + 4 * xPar + 3 * xSco + 5, y1 + xPPkt, 0, 0, BoundsSpecified.Location)
        Next
        Image1.SetBounds(158, 432, 0, 0, BoundsSpecified.Location)
        Image2.Top = 396
        With NR
            ' The three small controls are right-aligned to Command1's right edge with 5 px gaps.
            ' NA ends on that edge, DQ ends 5 px left of NA and NR 5 px left of DQ, so their lefts
            ' are 31, 67 and 103 px in from the edge.
            .Left = Command1.Left + Command1.Width - (3 * .Width + 10)
            .Top = 475
        End With
        With DQ
            .Left = Command1.Left + Command1.Width - (2 * .Width + 5)
            .Top = 475
        End With
        With NA
            .Left = Command1.Left + Command1.Width - (1 * .Width + 0)
            .Top = 475
        End With
        ' NRDQ starts at the back block's Score column (417 + 140 = 557), is 4*46 - 1 = 183 px
        ' wide and spans y 420 to 500.
        NRDQ.SetBounds(x2 + 4 * xPar, 420, 4 * xSco - 1, 80)
        ' label5 holds 18 white bold labels. Index 9 is created hidden and, unlike the others, is
        ' not brought to the front.
        For z = 0 To Zahllöcher
            label5(z) = New Label
            With label5(z)
                .Parent = Me
                .AutoSize = True
                .Visible = False
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.White
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.TopRight
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                If Not z = 9 Then
                    .BringToFront()
                    .Visible = True
                Else : .Visible = False
                End If
            End With
        Next
        ' Of label5, only indices 0, 1, 2 and 4 through 8 get explicit positions here. Labels 0
        ' and 1 stack at the left margin at y 28 and 7, and 2 and 4 do the same 11 px left of the
        ' back block.
        With label5(0)
            .AutoSize = True : .TextAlign = ContentAlignment.TopLeft
            .SetBounds(21, 28, 0, 0, BoundsSpecified.Location)
        End With
        With label5(1)
            .AutoSize = True : .TextAlign = ContentAlignment.TopLeft
            .SetBounds(21, 7, 0, 0, BoundsSpecified.Location)
        End With
        With label5(2)
            .SetBounds(x2 - 11, 7, 0, 0, BoundsSpecified.Location)
            .TextAlign = ContentAlignment.TopLeft
            .AutoSize = True
        End With
        label5(3).Visible = False : label5(9).Visible = False : Label17.Visible = False : Label18.Visible = False
        Label21.Visible = False : Label22.Visible = False : Label26.Visible = False : Label27.Visible = False
        With label5(4)
            .AutoSize = True
            .SetBounds(x2 - 11, 28, 0, 0, BoundsSpecified.Location)
            .TextAlign = ContentAlignment.TopLeft
        End With
        With label5(5)
            .AutoSize = False
            .TextAlign = ContentAlignment.TopRight
            .Height = 20
            .Width = 200
            ' Right-aligned in a 200 px box whose right margin mirrors label5(1)'s left margin:
            ' 775 - 200 - 21 = 554.
            .Left = Me.Width - .Width - label5(1).Left
            .Top = 7
        End With
        With label5(6)
            .AutoSize = False
            .TextAlign = ContentAlignment.TopRight
            .Height = 20
            .Width = 200
            .Left = Me.Width - .Width - label5(1).Left
            .Top = 28
        End With
        With label5(7)
            .AutoSize = False
            .TextAlign = ContentAlignment.TopLeft
            ' AutoSize is off and the size is fixed at 342 x 15, so longer text does not widen the
            ' label.
            .SetBounds(21, 404, 0, 0, BoundsSpecified.Location)
            .Width = 342
            .Height = 15
        End With
        With label5(8)
            .AutoSize = True
            .TextAlign = ContentAlignment.TopLeft
            .SetBounds(21, 431, 0, 0, BoundsSpecified.Location)
            ' The bold 8-pt font created at the top is used only here. The 7-pt one serves the two
            ' small block captions below.
            .Font = SFB
            .Height = 15
        End With
        ' Small captions at each block's left edge, just above the header row at y 72.
        With _Label6_0
            .Font = SF
            .TextAlign = ContentAlignment.TopLeft
            .SetBounds(x1, 48, 0, 0, BoundsSpecified.Location)
        End With
        With _Label6_1
            .Font = SF
            .TextAlign = ContentAlignment.TopLeft
            .SetBounds(x2, 48, 0, 0, BoundsSpecified.Location)
        End With
        ' First summary row at ZRInY, aligned with the grid columns. Par1 and Par2 sit under each
        ' block's Par column, Label20 and Label16 under Score, and Label19 and Label23 under the
        ' netto column. L_PB1N/L_PB2N and L_PN1N/L_PN2N sit under PB and PN.
        With Par1
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x1 + xPar, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xPar
        End With
        With Par2
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + xPar, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xPar
        End With
        With Label4
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            ' Rows below ZRInY use fractional multiples of ySpaceScore. SetBounds needs an
            ' integer, so the Double result is rounded, with halves going to the even neighbour:
            ' 363 + 0.95*30 = 391.5 becomes 392.
            .SetBounds(x2 + 1 * xPar, ZRInY + 0.95 * ySpaceScore, 0, 0, BoundsSpecified.Location)
            .Width = xPar
        End With
        With Label20
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x1 + 4 * xPar, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With L_PB1N
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x1 + 4 * xPar + 2 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With L_PN1N
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x1 + 4 * xPar + 3 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With L_PB2N
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 2 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
        End With
        With L_PN2N
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 3 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
        End With
        With L_PBOut
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 2 * xSco, ZRInY + 0.95 * ySpaceScore, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With L_PNOut
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 3 * xSco, ZRInY + 0.95 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With Label19
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x1 + 4 * xPar + 1 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With Label16
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar, ZRInY, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With Label24
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar, ZRInY + 0.95 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With Label25
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + xSco, ZRInY + 0.95 * ySpaceScore, 0, 0, BoundsSpecified.Location)
            .Width = xSco
        End With
        With Label23
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 1 * xSco, ZRInY, 0, 0, BoundsSpecified.Location)
        End With
        With Label28
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            ' Label28 sits in the PB column on the GesBru row (363 + 55.5 = 418.5, rounded to
            ' 418). Label29 sits in the PN column on the GesNetto row (363 + 111 = 474).
            .SetBounds(x2 + 4 * xPar + 2 * xSco, ZRInY + 1.85 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With Label29
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar + 3 * xSco, ZRInY + 3.7 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        ' Summary column of the back block at x 557. GesBru, Hcp and GesNetto stack at y 418, 446
        ' and 474, after rounding 418.5 and 445.5 to even.
        With GesBru
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar, ZRInY + 1.85 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With Hcp
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar, ZRInY + 2.75 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With GesNetto
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 4 * xPar, ZRInY + 3.7 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        ' The "In" and "Out" captions span the Vor and Strich columns (2*xPar = 70 px) beside the
        ' two subtotal rows. Their y values 365 and 390 are fixed numbers, not derived from ZRInY,
        ' so changing ZRInY leaves them in place.
        With _Label3_16
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 2 * xPar, 365, 0, 0, BoundsSpecified.Location)
            .Text = "In"
            .Width = 2 * xPar
        End With
        With _Label3_15
            .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            .SetBounds(x2 + 2 * xPar, 360 + ySpaceScore, 0, 0, BoundsSpecified.Location)
            .Text = "Out"
            .Width = 2 * xPar
        End With
        ' Captions for the three summary rows start half a Par column in: 417 + 52.5 = 469.5,
        ' rounded to 470. Their y values are 424, 451 and 479.5 (stored as 480), a few pixels
        ' below the values beside them.
        With _Label3_14
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.TopLeft
            .SetBounds(x2 + 1.5 * xPar, 367 + 1.9 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With _Label3_13
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.TopLeft
            .SetBounds(x2 + 1.5 * xPar, 367 + 2.8 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        With _Label3_12
            .Width = xSco
            .TextAlign = System.Drawing.ContentAlignment.TopLeft
            .SetBounds(x2 + 1.5 * xPar, 367 + 3.75 * ySpaceScore, 0, 0, BoundsSpecified.Location)
        End With
        ' For each hole, this creates the label2, PB, PN, Vor, Par, netto and Strich labels and
        ' then the Score text box. Each new control is brought to the front as it is made, so the
        ' text box ends up above the labels from the same pass.
        For z = 0 To Zahllöcher
            label2(z) = New Label
            With label2(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.White
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            PB(z) = New Label
            With PB(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            PN(z) = New Label
            With PN(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            Vor(z) = New Label
            With Vor(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            Par(z) = New Label
            With Par(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            netto(z) = New Label
            With netto(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            Strich(z) = New Label
            With Strich(z)
                .Parent = Me
                .AutoSize = False
                .Visible = True
                .BackColor = System.Drawing.Color.Transparent
                .Cursor = System.Windows.Forms.Cursors.Default
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, _
                  System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.Color.Black
                .Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                .BringToFront()
            End With
            Score(z) = New TextBox
            With Score(z)
                .Parent = Me
                .Visible = True
                .AcceptsReturn = True
                .BackColor = System.Drawing.Color.White
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .Cursor = System.Windows.Forms.Cursors.IBeam
                ' All score boxes share the one font object from MODULE1.strF_M rather than each
                ' getting a new font.
                .Font = MODULE1.strF_M
                .ForeColor = System.Drawing.Color.Green
                .Size = New System.Drawing.Size(32, 23)
                .Margin = New System.Windows.Forms.Padding(4)
                .RightToLeft = System.Windows.Forms.RightToLeft.No
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                ' Each box gets one subscription per event, because this code is reached only on
                ' the first call.
                AddHandler .Enter, AddressOf Score_Enter
                AddHandler .KeyDown, AddressOf Score_KeyDown
                AddHandler .KeyPress, AddressOf Score_KeyPress
                AddHandler .Leave, AddressOf Score_Leave
            End With

        Next
        ' Places each hole's row. Holes 0–8 fill the front block from x1. At z = 9, xx resets and
        ' p moves to x2, so holes 9–17 fill the back block from the top. Columns from p are label2
        ' +0, Par +35, Vor +70, Strich +105, Score +147, netto +186, PB +232 and PN +278. For z =
        ' 10, xx = 1, so the row y is 96 + 30 = 126 and the Score box lands at (564, 128).
        p = x1 : xx = 0 'x Pos Spalten 1 und 2
        For z = 0 To Zahllöcher
            ' In a single-line If, both statements after Then belong to the condition, so xx and p
            ' change together only at hole 9.
            If z = 9 Then xx = 0 : p = x2
            label2(z).SetBounds(p, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            label2(z).Width = xPar
            Par(z).SetBounds(p + xPar, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            Par(z).Width = xPar
            Vor(z).SetBounds(p + 2 * xPar, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            Vor(z).Width = xPar
            Strich(z).SetBounds(p + 3 * xPar, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            Strich(z).Width = xPar
            ' The 32 px box is inset 7 px in the 46 px column (7 + 32 + 7 = 46) and 2 px down,
            ' which centres it inside the 30 px row.
            Score(z).SetBounds(p + 4 * xPar + 7, SPB + 2 + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            netto(z).SetBounds(p + 4 * xPar + xSco, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            netto(z).Width = xSco
            PB(z).SetBounds(p + 4 * xPar + 2 * xSco, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            PB(z).Width = xSco
            PN(z).SetBounds(p + 4 * xPar + 3 * xSco, SPB + xx * ySpaceScore, 0, 0, BoundsSpecified.Location)
            PN(z).Width = xSco
            xx += 1
        Next
        ' Score boxes take tab indexes 0–17, so Tab walks the score entries hole by hole first.
        ' Vor gets 18–35, Par 36–53, and the buttons 54 and 55. Labels cannot take focus, so in
        ' practice Tab goes from the last score box to Command1.
        For z = 0 To Zahllöcher
            Score(z).TabIndex = z
        Next
        For z = 0 To Zahllöcher
            Vor(z).TabIndex = z + 18
        Next
        For z = 0 To Zahllöcher
            Par(z).TabIndex = z + 36
        Next
        Command1.TabIndex = 54
        Command4.TabIndex = 55
    End Sub
#End Region

End Class
