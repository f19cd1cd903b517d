''' <summary>
''' Sets up read-only DataGridViews from a compact column specification, hides unused columns and
''' paints merged cells. The merge routines fill a two-dimensional array of C1 descriptors indexed
''' by row and column. CellPainting and CellPaintingZ read that array from the grid's CellPainting
''' event to draw one block across several rows or columns. The grid's rows must already exist, and
''' the array must be sized to the row and column counts with a C1 in each slot, before the merge
''' routines run. The merge routines replace slots and never resize the array, so a later merge
''' overwrites an earlier one for the same cell.
''' </summary>
Module ModDgv
''' <summary>
''' Builds the columns from SpBreite, a list of comma-terminated entries made of a width, "#", a
''' name and a final alignment digit, with an optional "Image" suffix for an image column; text
''' after the last comma is ignored. Width is in thousandths of AlterWert, which also becomes the
''' grid's total width. Example: "250#Name1," with AlterWert 800 gives a middle-left text column
''' named "Name" that is 200 pixels wide.
''' </summary>
Sub ErstelleDgv(ByVal Grid As DataGridView, ByVal AlterWert As Short, ByRef SpBreite As String, Optional ByRef Weite As Boolean = False)

On Error GoTo lokErr

Dim i As Short, Tmp As String
Dim j As Short, k As Short
Dim a() As String, b As Short
Dim lBreit As Integer, Ausr As Integer

With Grid
    .RowHeadersVisible = False 'reihennr aus
    .ReadOnly = True
    .BackgroundColor = SystemColors.Window
    .ForeColor = SystemColors.WindowText
    .MultiSelect = False
    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    .GridColor = SystemColors.ActiveBorder
    .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
    .ScrollBars = ScrollBars.Vertical
    .TabStop = False
    ' Clearing the columns first keeps the new columns at indexes 0 to b-1, matching the a() array
    ' filled in the loop.
    .ColumnCount = 0
    j = 1
    i = .RowCount
    Do
        ' Each pass consumes one entry ending at the next comma, and the loop ends when no comma
        ' is left. An empty spec therefore adds no columns, leaves a() unallocated, and the naming
        ' loop does not run because b stays 0.
        k = InStr(j, SpBreite, ",")
        If k = 0 Then Exit Do
        
        Tmp = Mid(SpBreite, j, k - j)
        If Right(Tmp, 5) = "Image" Then
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewImageColumn()})
            Tmp = Left(Tmp, Len(Tmp) - 5)
        Else
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn()})
        End If
        ReDim Preserve a(b)
        ' Keeps the text after the first "#", which is the name plus the alignment digit; without
        ' a "#", InStr returns 0 and the whole entry is kept.
        a(b) = Right(Tmp, Len(Tmp) - InStr(Tmp, "#"))
        ' Val reads only the leading number, so "250#Name1" gives 250.
        Ausr = Val(Tmp)
        
        ' Eine Breite unter MinimumWidth (z. B. AlterWert 0) wird MinimumWidth, wie unter .NET; Mono wirft dort.
        If Not Weite Then
            ' The / operator yields a Double, and assigning it to an Integer rounds it: Ausr 333
            ' with AlterWert 500 gives 166.5, which is stored as 166 because the rounding goes to
            ' the even value.
            lBreit += Ausr * AlterWert / 1000
            .Columns.Item(.ColumnCount - 1).Width = Math.Max(Ausr * AlterWert / 1000, .Columns.Item(.ColumnCount - 1).MinimumWidth)
        Else
            ' With Weite set, the column gets lBreit rather than its own share; lBreit grows only
            ' in the other branch.
            .Columns.Item(.ColumnCount - 1).Width = Math.Max(lBreit, .Columns.Item(.ColumnCount - 1).MinimumWidth)
        End If
        j = k + 1
        b += 1
    Loop

    '*********************Benamung der Spalten
    For i = 0 To b - 1
        Dim ColAlign As Int32
        .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        ' The last character of each entry picks the DataGridViewContentAlignment value: 0 is
        ' TopLeft (1), 1 is MiddleLeft (16), 3 is TopCenter (2), 4 is MiddleCenter (32) and 5 is
        ' MiddleRight (64). Any other digit matches no case. ColAlign is declared inside the loop
        ' without an initializer, so it then keeps the previous column's value, or 0 (NotSet) for
        ' the first column.
        Select Case Val(Right(a(i), 1))
        Case 0 'neu
            ColAlign = 1
        Case 1
            ColAlign = 16
        Case 3
            ColAlign = 2
        Case 4
            ColAlign = 32
        Case 5
            ColAlign = 64
        End Select
        .Columns(i).DefaultCellStyle.Alignment = ColAlign
        .Columns(i).HeaderCell.Style.Alignment = ColAlign

        ' Drops the alignment digit. An entry like "100#0," therefore gives an empty name, which
        ' SpaltenUnsichtbar treats as an unused column.
        .Columns(i).Name = Left(a(i), Len(a(i)) - 1)
    Next i
    .Width = AlterWert
End With '===============================================
Exit Sub
lokErr:
    ' Any runtime error during setup is passed to WriteErr with the module and routine names, and
    ' the rest of the setup is skipped.
    WriteErr("ModDgv", "ErstelleDgv")
End Sub
''' <summary>
''' Shows every column up to the last one with a non-blank name, plus Zusatzspalte more, and hides
''' the rest. Example: with 6 columns, the last named column at index 2 and Zusatzspalte 1, columns
''' 0 to 3 are visible and columns 4 and 5 are hidden.
''' </summary>
Sub SpaltenUnsichtbar(ByVal Grid As DataGridView, Optional ByVal Zusatzspalte As Short = 0, Optional ByVal minSpalte As Short = 0)
'Wenn Anzahl der Spalten größer als Anzahl der Infos, dann überflüssige Spalten ausblenden

Dim i As Short
Dim LetztSp As Short = -1

For i = Grid.ColumnCount - 1 To 0 Step -1
    If RTrim(Grid.Columns.Item(i).Name) <> "" Then
        LetztSp = i
        Exit For
    End If
Next i

' If no column has a name, visibility is left as it was.
If LetztSp > -1 Then
    For i = 0 To Grid.ColumnCount - 1
        If i < LetztSp + 1 + Zusatzspalte Then Grid.Columns.Item(i).Visible = True Else Grid.Columns.Item(i).Visible = False
    Next i
End If

' A positive minSpalte then hides every column from that index on, overriding the pass above.
If minSpalte > 0 Then
    For i = minSpalte To Grid.ColumnCount - 1
        Grid.Columns.Item(i).Visible = False
    Next i
End If

End Sub
''' <summary>
''' Handler body for the grid's CellPainting event. When arr is given, it is indexed by row and
''' column and must hold a C1 in every slot, because its properties are read without a Nothing
''' check. With arr Nothing, e.Handled stays False and the grid paints the cell normally.
''' </summary>
Public Sub CellPainting(grid As DataGridView, e As DataGridViewCellPaintingEventArgs, arr As C1(,))
' =======================================================
' DataGridView-Paint Function
' =======================================================
Dim DGV_CellBorderColor As Pen
Dim CellRetg As Rectangle, CellRetgU As Rectangle
Dim br As SolidBrush
Dim text As String, PixelWidth, PixelHeight, PixelOffset As Integer
Dim sUBitem As C1


Dim AnzHeight As Single
Dim AnzGrend As Single
Dim j As Int32
Dim AnzPos As SizeF

AnzPos = New SizeF(0, 0)

'Set a pen based on the DataGridView Cell border color
DGV_CellBorderColor = New Pen(grid.GridColor)

e.Handled = False

If arr Is Nothing Then
    'ansonsten: DefaultCellPainting ausführen
Else

    ' Header cells have negative indexes, so they are always left to default painting.
    If e.RowIndex < 0 Or e.ColumnIndex < 0 Then DGV_CellBorderColor.Dispose() : Exit Sub

    ' In a grid with at most one row, cells without a horizontal merge get default painting even
    ' when they carry a vertical merge.
    If arr(e.RowIndex, e.ColumnIndex).ColBounded = 0 And grid.RowCount <= 1 Then
        'alle Zellen, die kein mergeobjekt haben
        DGV_CellBorderColor.Dispose()
        Exit Sub
    End If

    sUBitem = arr(e.RowIndex, e.ColumnIndex)

    ' Vertical merges are checked first, so a descriptor with both flags set is painted as a
    ' vertical merge. Each member row paints the whole block, shifted up by the heights of the
    ' group's rows above it, so the block looks the same whichever row is repainted.
    If sUBitem.RowBounded > 0 Then
        PixelHeight = 0
        PixelOffset = 0
        'PixelHeight ist höhe der Zelle
        'PixelWidth ist breite der Zelle

        Dim rowVar As Int32
        ' Example: with Start 3, Teilnehmer 3 and rows 22 pixels high, painting row 5 gives
        ' PixelOffset 44 and PixelHeight 66. The block then starts 45 pixels above this cell's
        ' top, one extra pixel covering the grid line.
        rowVar = (e.RowIndex - sUBitem.Start)
        For j = 1 To rowVar
            PixelOffset += grid.Rows(sUBitem.Start + j - 1).Height
        Next
        For j = 1 To sUBitem.Teilnehmer
            PixelHeight += grid.Rows(sUBitem.Start + j - 1).Height
        Next

        CellRetg = e.CellBounds
        PixelWidth = CellRetg.Width
        'die Berechnung der Höhe als Vielfaches der Rowheight bzw. DGVHoehe
        'möglich zu vereinfachen.
        'Bei erweiterter Merge Funktion sind aber auch MehrfachCellHöhen mögl
        CellRetg = e.CellBounds
        CellRetg = New Rectangle(CellRetg.X - 1, CellRetg.Y - PixelOffset - 1, PixelWidth, PixelHeight)
        Using DGV_CellBackColor = New SolidBrush(e.CellStyle.BackColor)
            e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
        End Using
        ' The text comes from the cell being painted, so each member row draws its own value into
        ' the same block position.
        text = CStr(grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        AnzPos = e.Graphics.MeasureString(text, e.CellStyle.Font)
        ' Only left and center alignments are handled, and centering uses this cell's width. Any
        ' other alignment leaves AnzGrend at 0, so the text starts at the cell's left edge.
        Select Case e.CellStyle.Alignment
        Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft
            AnzGrend = 1
        Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter
            AnzGrend = (e.CellBounds.Width - AnzPos.Width) / 2
        End Select


        ' Centers the text vertically across the whole block rather than within the single row.
        AnzHeight = (PixelHeight - AnzPos.Height) / 2
        br = New SolidBrush(e.CellStyle.ForeColor)
        e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetg)

        'hier Divider einzeichnen
        If grid.Rows(sUBitem.Start + sUBitem.Teilnehmer - 1).DividerHeight = 1 Then
            ' The divider is drawn only when the group's last row has a one-pixel divider, two
            ' pixels above the block's bottom edge.
            e.Graphics.DrawLine(DGV_CellBorderColor, _
                     e.CellBounds.X - 1, _
                        e.CellBounds.Y - PixelOffset + PixelHeight - 2, _
                        e.CellBounds.X + PixelWidth - 1, _
                        e.CellBounds.Y - PixelOffset + PixelHeight - 2)
        End If

        '/////rowheight ist datarowheight(Weil zB höhe durch Einstellung manuell verkleinert oder vergrößert)
        '/////pixelheight ist celllens und dimensionen. sind nämlich die höhen versch da multipliziert
        e.Graphics.DrawString(text, e.CellStyle.Font, br, e.CellBounds.X + AnzGrend, (e.CellBounds.Y - PixelOffset) + AnzHeight)
        br.Dispose()
    Else


        ' The horizontal merge mirrors the vertical case with columns. PixelOffset is the total
        ' width of the member columns left of this one, and PixelWidth is the total width of
        ' |TeilnehmerC| columns starting at StartC.
        If sUBitem.ColBounded > 0 Then
            PixelOffset = 0
            'PixelHeight ist höhe der Zelle
            'PixelWidth ist breite der Zelle
            For j = 1 To e.ColumnIndex - sUBitem.StartC
                PixelOffset += grid.Columns(sUBitem.StartC + j - 1).Width
            Next
            PixelWidth = 0
            For j = 1 To Math.Abs(sUBitem.TeilnehmerC)
                'Sollte der Contend Anfangen negative Werte zu halten,
                'dann würde Messaufbau ggf ungültig sein.
                PixelWidth += grid.Columns(sUBitem.StartC + j - 1).Width
            Next
            PixelHeight = e.CellBounds.Height
            CellRetg = New Rectangle(e.CellBounds.X - PixelOffset - 1, e.CellBounds.Y - 1, PixelWidth + 1, PixelHeight)
            ' Selected rows are filled with the highlight colour here because the default
            ' painting, which would show the selection, is suppressed below.
            If grid.Rows(e.RowIndex).Selected Then
                Using DGV_CellBackColor = New SolidBrush(SystemColors.Highlight)
                    e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
                End Using
            Else
                Using DGV_CellBackColor = New SolidBrush(e.CellStyle.BackColor)
                    e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
                End Using
            End If

            'UNterer Teil
            CellRetgU = New Rectangle(e.CellBounds.X - PixelOffset - 1, e.CellBounds.Y - 1, PixelWidth, PixelHeight)
            e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetgU)

            ' The text is always taken from the first column of the merged range, so the values of
            ' the other member cells are never drawn.
            text = CStr(grid.Rows(e.RowIndex).Cells(sUBitem.StartC).Value)
            AnzPos = e.Graphics.MeasureString(text, e.CellStyle.Font)
            AnzGrend = 1
            AnzHeight = (PixelHeight - AnzPos.Height) / 2
            br = New SolidBrush(e.CellStyle.ForeColor)
            e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetg)

            If grid.Rows(e.RowIndex).DividerHeight = 1 Then
                ' With a divider, the text is lifted two pixels to stay clear of the line drawn
                ' below it.
                AnzHeight -= 2
                e.Graphics.DrawLine(DGV_CellBorderColor, _
                         e.CellBounds.X - PixelOffset, _
                            e.CellBounds.Y + PixelHeight - 2, _
                            e.CellBounds.X - PixelOffset + PixelWidth - 1, _
                            e.CellBounds.Y + PixelHeight - 2)
            End If
            ' A negative TeilnehmerC, which dgvMergeRow_extend sets for a negative code, centers
            ' the text across the merged width; otherwise the text starts one pixel from the left.
            If sUBitem.TeilnehmerC < 0 Then
                e.Graphics.DrawString(text, e.CellStyle.Font, br, (e.CellBounds.X - PixelOffset) + (PixelWidth - AnzPos.Width) / 2, e.CellBounds.Y + AnzHeight)
            Else
                e.Graphics.DrawString(text, e.CellStyle.Font, br, (e.CellBounds.X - PixelOffset) + AnzGrend, e.CellBounds.Y + AnzHeight)
            End If
            br.Dispose()

        End If
    End If

    ' Marking the event handled stops the grid from painting its default cell content over the
    ' merged block.
    If sUBitem.RowBounded <> 0 Or sUBitem.ColBounded <> 0 Then
        e.Handled = True
    End If
    sUBitem = Nothing
End If
DGV_CellBorderColor.Dispose()

End Sub
''' <summary>
''' Merge descriptor stored for each cell. RowBounded above 0 marks a vertical merge of Teilnehmer
''' rows starting at row Start. ColBounded above 0 marks a horizontal merge of |TeilnehmerC| columns
''' starting at StartC, and a negative count means centered text. Only CellPaintingZ reads align: 1
''' is left, 2 is centered and 3 is right. A new instance has every value at 0, which means no
''' merge.
''' </summary>
Public Class C1  'Neue Column

    Private _rb, _st, _teiln As Integer
    Private _cb, _stc, _teilnc, _al As Integer

    Property RowBounded() As Integer
        Get
            RowBounded = _rb
        End Get
        Set(ByVal num As Integer)
            _rb = num
        End Set
    End Property
    Property Start() As Integer
        Get
            Start = _st
        End Get
        Set(ByVal num As Integer)
            _st = num
        End Set
    End Property
    Property Teilnehmer() As Integer
        Get
            Teilnehmer = _teiln
        End Get
        Set(ByVal num As Integer)
            _teiln = num
        End Set
    End Property


    Property ColBounded() As Integer
        Get
            ColBounded = _cb
        End Get
        Set(ByVal num As Integer)
            _cb = num
        End Set
    End Property
    Property StartC() As Integer
        Get
            StartC = _stc
        End Get
        Set(ByVal num As Integer)
            _stc = num
        End Set
    End Property
    Property TeilnehmerC() As Integer
        Get
            TeilnehmerC = _teilnc
        End Get
        Set(ByVal num As Integer)
            _teilnc = num
        End Set
    End Property
    Property align() As Integer
        Get
            align = _al
        End Get
        Set(ByVal num As Integer)
            _al = num
        End Set
    End Property
End Class
'Suche nächsten gefüllten Bereich
Sub dgvMergeCol(ByVal Grid As DataGridView, ByVal Col As Integer, ByRef arr(,) As C1)
' Groups rows by their dividers: each row with DividerHeight 1 ends a group that began after the
' previous such row. Groups of two or more rows get a vertical merge in column Col, while single
' rows and rows after the last divider are left untouched. Example: dividers on rows 2 and 3 merge
' rows 0 to 2 (Start 0, Teilnehmer 3) and leave row 3 alone.
Dim i As Integer, j As Integer
Dim k As Integer
Dim sTeiln As Integer
Dim uBitem As C1, l As Integer

l = Col
sTeiln = 0
k = 0
For j = 0 To Grid.RowCount - 1
    i += 1

    If Grid.Rows(j).DividerHeight = 1 Then
        If i > 1 Then ' i >1  d.h. mindestens 2 Rows Height sind gleich
            For k = sTeiln To sTeiln + i - 1 ' Value Aufzeichnen, so nach und nach. ähnlich wie bei letzterevent
                ' Each member gets its own C1 with the same Start and Teilnehmer, replacing
                ' whatever descriptor was in that slot.
                uBitem = New C1
                uBitem.RowBounded = 1 'irgendein Wert, den ja nirgends auftauchen kann
                uBitem.Teilnehmer = i
                uBitem.Start = sTeiln
                arr(k, l) = uBitem
            Next
        End If
        sTeiln = j + 1
        i = 0
    End If
Next

End Sub 'dgvMergeCol
''' <summary>
''' Groups rows by the values in column mergeCol. A 1 opens a group if none is open, and a 2 opens
''' one if needed and then closes it, so a lone 2 makes a one-row merge. Rows with other values
''' between the opening 1 and the closing 2 are included, and a group that is never closed by a 2
''' gets nothing. Example: values 0, 1, 1, 2 in rows 0 to 3 merge rows 1 to 3 with Start 1 and
''' Teilnehmer 3.
''' </summary>
Sub dgvMergeCol_extend(ByVal Grid As DataGridView, ByVal Col As Integer, ByRef arr(,) As C1, ByVal mergeCol As Integer)
Dim i As Integer, j As Integer
Dim k As Integer = -1
Dim uBitem As C1, l As Integer

l = Col
For j = 0 To Grid.RowCount - 1
    If Grid.Rows(j).Cells(mergeCol).Value = 1 Then ' hat das letzte bis jetzt die gleiche mergebarkeit (Divider 1)
        If k = -1 Then k = j 'letztes ist nicht mergebare  zelle. Also k=j ist der starte
    End If
    If Grid.Rows(j).Cells(mergeCol).Value = 2 Then ' hat das letzte bis jetzt die gleiche mergebarkeit (Divider 1)
        If k = -1 Then k = j 'bis hier letztes nicht mergebar,
        'also k=j ist der erste
        For i = k To j ' Value Aufzeichnen, so nach und nach. ähnlich wie bei letzterevent

            uBitem = New C1
            uBitem.RowBounded = 1 'irgendein Wert, den ja nirgends auftauchen kann
            uBitem.Teilnehmer = j - k + 1
            uBitem.Start = k
            arr(i, l) = uBitem
        Next
        ' Resetting k means the next 1 or 2 starts a new group.
        k = -1
    End If
Next
    
End Sub 'dgvMergeCol_extend
''' <summary>
''' Horizontal merges are encoded per row in column mergeRow as a number whose magnitude exceeds 99.
''' Its last two digits give the first column (tens digit) and the last column (units digit), and a
''' negative sign asks for centered text.
''' </summary>
Sub dgvMergeRow_extend(ByVal Grid As DataGridView, ByRef arr(,) As C1, ByVal mergeRow As Integer)
Dim i As Integer, j As Integer
Dim m, rStr, colStart As Integer
Dim k As Integer
Dim colStr As Short
Dim uBitem As C1

For j = 0 To Grid.RowCount - 1

    If Math.Abs(Val(Grid.Rows(j).Cells(mergeRow).Value)) > 99 Then
        colStr = CShort(IIf(Grid.Rows(j).Cells(mergeRow).Value < 0, -1, 1))
        ' Example: -124 gives colStr -1, and -124 Mod 100 = -24, times -1 = 24, so columns 2 to 4
        ' merge with StartC 2 and TeilnehmerC -3. The value 135 merges columns 3 to 5 with
        ' TeilnehmerC 3, left-aligned. Only columns 0 to 9 can be addressed, and a first column
        ' beyond the last column adds nothing.
        rStr = (Grid.Rows(j).Cells(mergeRow).Value Mod 100) * colStr
        m = rStr Mod 10
        colStart = (rStr - m) \ 10
        k = m - colStart + 1
        For i = colStart To m ' Value Aufzeichnen, so nach und nach. ähnlich wie bei letzterevent
            uBitem = New C1
            uBitem.ColBounded = 1
            uBitem.TeilnehmerC = k * colStr
            uBitem.StartC = colStart
            ' The new descriptor replaces any earlier one in the slot, including a vertical merge.
            arr(j, i) = uBitem
        Next

    End If
Next

End Sub

''' <summary>
''' Paints like CellPainting, but without the Nothing check, so arr must be given. Horizontally
''' merged text with a non-negative TeilnehmerC is placed according to the descriptor's align value.
''' </summary>
Public Sub CellPaintingZ(grid As DataGridView, e As DataGridViewCellPaintingEventArgs, arr As C1(,))
' =======================================================
'mit Support für Spalten Aligngleichen
'' =======================================================
Dim DGV_CellBorderColor As Pen
Dim CellRetg As Rectangle, CellRetgU As Rectangle
Dim br As SolidBrush
Dim text As String, PixelWidth, PixelHeight, PixelOffset As Integer
Dim sUBitem As C1


Dim AnzHeight As Single
Dim AnzGrend As Single
Dim j As Int32
Dim AnzPos As SizeF

AnzPos = New SizeF(0, 0)

'Set a pen based on the DataGridView Cell border color
DGV_CellBorderColor = New Pen(grid.GridColor)

e.Handled = False

If e.RowIndex < 0 Or e.ColumnIndex < 0 Then DGV_CellBorderColor.Dispose() : Exit Sub

If arr(e.RowIndex, e.ColumnIndex).ColBounded = 0 And grid.RowCount <= 1 Then
    'alle Zellen, die kein mergeobjekt haben
    DGV_CellBorderColor.Dispose()
    Exit Sub
End If

sUBitem = arr(e.RowIndex, e.ColumnIndex)

' As in CellPainting, a descriptor with both flags set is painted as a vertical merge.
If sUBitem.RowBounded > 0 Then
    PixelHeight = 0
    PixelOffset = 0
    'PixelHeight ist höhe der Zelle
    'PixelWidth ist breite der Zelle

    Dim rowVar As Int32
    rowVar = (e.RowIndex - sUBitem.Start)
    For j = 1 To rowVar
        PixelOffset += grid.Rows(sUBitem.Start + j - 1).Height
    Next
    For j = 1 To sUBitem.Teilnehmer
        PixelHeight += grid.Rows(sUBitem.Start + j - 1).Height
    Next

    CellRetg = e.CellBounds
    PixelWidth = CellRetg.Width
    'die Berechnung der Höhe als Vielfaches der Rowheight bzw. DGVHoehe
    'möglich zu vereinfachen.
    'Bei erweiterter Merge Funktion sind aber auch MehrfachCellHöhen mögl
    CellRetg = e.CellBounds
    CellRetg = New Rectangle(CellRetg.X - 1, CellRetg.Y - PixelOffset - 1, PixelWidth, PixelHeight)
    Using DGV_CellBackColor = New SolidBrush(e.CellStyle.BackColor)
        e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
    End Using
    text = CStr(grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
    AnzPos = e.Graphics.MeasureString(text, e.CellStyle.Font)
    Select Case e.CellStyle.Alignment
    Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.MiddleLeft
        AnzGrend = 1
    Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter
        AnzGrend = (e.CellBounds.Width - AnzPos.Width) / 2
    End Select


    AnzHeight = (PixelHeight - AnzPos.Height) / 2
    br = New SolidBrush(e.CellStyle.ForeColor)
    e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetg)

    'hier Divider einzeichnen
    If grid.Rows(sUBitem.Start + sUBitem.Teilnehmer - 1).DividerHeight = 1 Then
        e.Graphics.DrawLine(DGV_CellBorderColor, _
                 e.CellBounds.X - 1, _
                    e.CellBounds.Y - PixelOffset + PixelHeight - 2, _
                    e.CellBounds.X + PixelWidth - 1, _
                    e.CellBounds.Y - PixelOffset + PixelHeight - 2)
    End If

    '/////rowheight ist datarowheight(Weil zB höhe durch Einstellung manuell verkleinert oder vergrößert)
    '/////pixelheight ist celllens und dimensionen. sind nämlich die höhen versch da multipliziert
    e.Graphics.DrawString(text, e.CellStyle.Font, br, e.CellBounds.X + AnzGrend, (e.CellBounds.Y - PixelOffset) + AnzHeight)
    br.Dispose()
Else


    If sUBitem.ColBounded > 0 Then
        PixelOffset = 0
        'PixelHeight ist höhe der Zelle
        'PixelWidth ist breite der Zelle
        For j = 1 To e.ColumnIndex - sUBitem.StartC
            PixelOffset += grid.Columns(sUBitem.StartC + j - 1).Width
        Next
        PixelWidth = 0
        For j = 1 To Math.Abs(sUBitem.TeilnehmerC)
            'Sollte der Contend Anfangen negative Werte zu halten,
            'dann würde Messaufbau ggf ungültig sein.
            PixelWidth += grid.Columns(sUBitem.StartC + j - 1).Width
        Next
        PixelHeight = e.CellBounds.Height
        CellRetg = New Rectangle(e.CellBounds.X - PixelOffset - 1, e.CellBounds.Y - 1, PixelWidth + 1, PixelHeight)
        If grid.Rows(e.RowIndex).Selected Then
            Using DGV_CellBackColor = New SolidBrush(SystemColors.Highlight)
                e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
            End Using
        Else
            Using DGV_CellBackColor = New SolidBrush(e.CellStyle.BackColor)
                e.Graphics.FillRectangle(DGV_CellBackColor, CellRetg)
            End Using
        End If

        'UNterer Teil
        CellRetgU = New Rectangle(e.CellBounds.X - PixelOffset - 1, e.CellBounds.Y - 1, PixelWidth, PixelHeight)
        e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetgU)

        text = CStr(grid.Rows(e.RowIndex).Cells(sUBitem.StartC).Value)
        AnzPos = e.Graphics.MeasureString(text, e.CellStyle.Font)
        ' The one-pixel left offset stays for align values other than 2 and 3, including the
        ' default 0.
        AnzGrend = 1
        AnzHeight = (PixelHeight - AnzPos.Height) / 2
        br = New SolidBrush(e.CellStyle.ForeColor)
        e.Graphics.DrawRectangle(DGV_CellBorderColor, CellRetg)

        If grid.Rows(e.RowIndex).DividerHeight = 1 Then
            AnzHeight -= 2
            e.Graphics.DrawLine(DGV_CellBorderColor, _
                     e.CellBounds.X - PixelOffset, _
                        e.CellBounds.Y + PixelHeight - 2, _
                        e.CellBounds.X - PixelOffset + PixelWidth - 1, _
                        e.CellBounds.Y + PixelHeight - 2)
        End If
        If sUBitem.TeilnehmerC < 0 Then
            e.Graphics.DrawString(text, e.CellStyle.Font, br, (e.CellBounds.X - PixelOffset) + (PixelWidth - AnzPos.Width) / 2, e.CellBounds.Y + AnzHeight)
        Else
            'Centered ,  West ,   East
            Select Case sUBitem.align
            Case 1
                AnzGrend = 1
            Case 2
                ' Example: a merged width of 300 and a text width of 80 give an offset of 110 for
                ' align 2 and 216 for align 3, which leaves a 4-pixel right margin.
                AnzGrend = (CellRetgU.Width - AnzPos.Width) / 2
            Case 3
                AnzGrend = CellRetgU.Width - AnzPos.Width - 4
            End Select
            e.Graphics.DrawString(text, e.CellStyle.Font, br, (e.CellBounds.X - PixelOffset) + AnzGrend, e.CellBounds.Y + AnzHeight)
        End If
        br.Dispose()

    End If
End If

If sUBitem.RowBounded <> 0 Or sUBitem.ColBounded <> 0 Then
    e.Handled = True
End If
sUBitem = Nothing
DGV_CellBorderColor.Dispose()

End Sub

End Module
