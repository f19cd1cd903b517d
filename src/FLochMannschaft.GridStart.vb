' Handles dragging entries between a names grid (GridNamen) and two side-by-side start grids
' (GridStart and GridStartB), plus a few small form events. Grid_MouseDown records a small box
' around the press point. While the left button is held and the pointer has left that box, each
' start grid's MouseMove sets the shared drag flags and the drop cursor according to which grid's
' area the pointer is over. That grid's MouseUp then reads those flags, hit-tests the release
' point, refuses rows shown in red through Warnung, calls the transfer helpers and finally clears
' all six flags. The two start grids scroll in step, and Startlist_Spielart builds a text naming
' the play type for each class A to F.
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class FLochMannschaft
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds a team number and eight further values, two of them Single.
    ''' </summary>
    Structure MannschaftslisteTyp
        Dim TeamNr As Short
        Dim G0 As String
        Dim G1 As String
        Dim G2 As String
        Dim G3 As Single
        Dim G4 As Single
        Dim G5 As String
        Dim G6 As String
        Dim G7 As String
    End Structure

    ''' <summary>
    ''' Chooses the drop target while a row dragged out of GridStart moves. The drag flags only ever
    ''' get set here, never cleared, until the pointer reaches a spot that is no target, so one drag
    ''' can leave several flags set.
    ''' </summary>
    Private Sub GridStart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseMove
        Dim ZeigeSchieber As Boolean

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty Then
                If Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                    ' Point is in GridStart's own client coordinates. The first part covers
                    ' GridStart itself, leaving off its right 6 pixels; the second covers
                    ' GridNamen's horizontal span.
                    ZeigeSchieber = (e.X > 0 And e.X < GridStart.Width - 6 And e.Y > 0 And e.Y < GridStart.Height) Or (e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12 And e.Y > GridNamen.Top - GridStart.Top And e.Y < GridNamen.Height)
                    If ZeigeSchieber Then
                        Cursor.Current = MyDropCursor
                        SDragA = True
                    Else
                        ' Tests GridStartB's span, shifted into GridStart coordinates by the
                        ' distance between the two grids' Left edges. A hit here marks a move from
                        ' A to B.
                        ZeigeSchieber = (e.X > GridStartB.Left - GridStart.Left And e.X < GridStartB.Left - GridStart.Left + GridStartB.Width And e.Y > GridNamen.Top - GridStartB.Top And e.Y < GridNamen.Height)
                        If ZeigeSchieber Then
                            Cursor.Current = MyDropCursor
                            SDragAB = True

                        Else
                            ' No target under the pointer, so all drag flags are dropped and only
                            ' the plain drag cursor stays.
                            Cursor.Current = MyDragCursor
                            SDragA = False
                            SDragB = False
                            NDragA = False
                            NDragB = False
                            SDragAB = False
                            SDragBA = False
                        End If
                    End If
                End If
            End If
        Else
            ' Without the left button any pending drag is abandoned, so a later move cannot resume
            ' it.
            dragBoxFromMouseDown = Rectangle.Empty
            SDragA = False
            SDragB = False
            NDragA = False
            NDragB = False
            SDragAB = False
            SDragBA = False
        End If
    End Sub


    ''' <summary>
    ''' Finishes a drag that started in GridStart. The source row is the selected row of GridStart
    ''' and the name row is the selected row of GridNamen. Nothing happens unless a drag flag is set
    ''' and the drop cursor is showing.
    ''' </summary>
    Private Sub GridStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStart.MouseUp
        ' The event arguments are replaced by what MausBeimLoslassen returns for GridStart, and
        ' every position test below uses those values.
        e = MausBeimLoslassen(GridStart, e)
        Dim AltReihe As Short
        Dim NReihe As Short
        Dim NGrid As Short
        Dim hti As DataGridView.HitTestInfo
        Dim R1 As Integer
        Dim G1 As Integer
        If Not NDragA And Not NDragB And Not SDragA And Not SDragB And Not SDragAB And Not SDragBA Then Exit Sub
        hti = GridStart.HitTest(e.X, e.Y)
        NReihe = RowSelected(GridStart)
        AltReihe = RowSelected(GridNamen)
        NGrid = RowSelected(GridStartB)
        If Cursor.Current.Equals(MyDropCursor) Then
            ' Rows whose ForeColor is red may not be moved; the drag is refused with a message.
            If GridStart.Rows(NReihe).DefaultCellStyle.ForeColor = Color.Red Then
                Warnung()
            Else
                ' Release over the names grid moves the GridStart row back into the names list,
                ' and the names are then re-sorted.
                If (e.X > GridNamen.Left - 6 And e.X < GridNamen.Left + GridNamen.Width - 12) And e.Y >= 0 And e.Y < GridNamen.Height Then
                    If GridStart.Rows(NReihe).DefaultCellStyle.ForeColor = Color.Red Then
                        Warnung()
                    Else
                        NDragA = True
                        Transfer_StartName(GridStart, NReihe)
                        SortiereNamen()
                    End If
                Else
                    ' SDragAB is checked before SDragA, so once the pointer has passed over
                    ' GridStartB the drop goes there even if SDragA was also set.
                    If SDragAB Then
                        R1 = e.X - GridStartB.Left
                        G1 = e.Y
                        ' The release point is shifted into GridStartB coordinates before the hit
                        ' test. RowIndex -1 means no data row is under it, and then nothing is
                        ' moved.
                        hti = GridStartB.HitTest(R1, G1)
                        If hti.RowIndex = -1 Then GoTo ende
                        If GridStartB.Rows(hti.RowIndex).DefaultCellStyle.ForeColor = Color.Red Then
                            Warnung()
                        Else
                            Transfer_StartStart(GridStart, GridStartB, NReihe, hti.RowIndex)
                        End If
                    Else
                        If hti.RowIndex = -1 Then GoTo ende
                        ' Dropping a GridStart row onto a row whose column 9 holds the same team
                        ' number as AltesTeam is ignored.
                        If AltesTeam = Val(GridStart.Rows(hti.RowIndex).Cells(9).Value) And SDragA Then

                            GoTo ende
                        End If
                        If SDragA Then
                            ' Both the source row and the target row must not be red.
                            If GridStart.Rows(NReihe).DefaultCellStyle.ForeColor = Color.Red Or GridStart.Rows(hti.RowIndex).DefaultCellStyle.ForeColor = Color.Red Then
                                Warnung()
                                GoTo ende
                            End If
                            Transfer_StartStart(GridStart, GridStart, AlteReihe, hti.RowIndex)
                            SortiereNamen()
                        End If
                        ' A pending NDragA places the selected GridNamen row into the hit row of
                        ' GridStart.
                        If NDragA Then
                            Transfer_NameStart(AltReihe, GridStart, hti.RowIndex, "")
                        End If
                        ' The hit row is relabelled after any transfer in this branch, including
                        ' when no flag led to a transfer.
                        BeschrifteNeueReihe(GridStart, hti.RowIndex)
                    End If
                End If
            End If
        End If
' Every exit path comes here, so no drag flag carries over into the next drag.
ende:
        NDragA = False
        NDragB = False
        SDragA = False
        SDragB = False
        SDragAB = False
        SDragBA = False
    End Sub

    ''' <summary>
    ''' Builds a text for the six classes A to F from the six play-type entries of Tage. The SpArt_
    ''' fields are used when Turnierart is 0, and the SpArtE_ fields otherwise.
    ''' </summary>
    Function Startlist_Spielart(ByVal Tage As DatumTyp) As String
        Dim SpArt(5) As String
        Dim Tblx(1) As String
        Dim VonX(1) As Short
        Dim BisX(1) As Short
        Dim IX As Short
        Dim j As Short
        Dim AX As String
        Dim TeilName As String
        Dim Klasse As Object = New Object() {"A", "B", "C", "D", "E", "F"}
        If Tage.Turnierart = 0 Then
            SpArt(0) = Tage.SpArt_0
            SpArt(1) = Tage.SpArt_1
            SpArt(2) = Tage.SpArt_2
            SpArt(3) = Tage.SpArt_3
            SpArt(4) = Tage.SpArt_4
            SpArt(5) = Tage.SpArt_5
        Else
            SpArt(0) = Tage.SpArtE_0
            SpArt(1) = Tage.SpArtE_1
            SpArt(2) = Tage.SpArtE_2
            SpArt(3) = Tage.SpArtE_3
            SpArt(4) = Tage.SpArtE_4
            SpArt(5) = Tage.SpArtE_5
        End If
        AX = SpArt(0)
        VonX(1) = 0
        j = 1
        Tblx(1) = SpArt(0)
        ' Splits the six entries into runs of equal neighbouring values. Tblx(j) holds the value
        ' of run j, and VonX(j) and BisX(j) hold its first and last index. A value that comes back
        ' after a different one starts a new run.
        For IX = 1 To 5
            If SpArt(IX) <> AX Then
                j = j + 1
                ReDim Preserve Tblx(j), VonX(j), BisX(j)
                Tblx(j) = SpArt(IX)
                VonX(j) = IX
                BisX(j - 1) = IX - 1
                AX = SpArt(IX)
            End If
        Next
        ' Closes the last run at index 5.
        BisX(j) = 5
        ' When all six entries are equal, the result is just Art of that value with no class
        ' names.
        If j = 1 Then
            Startlist_Spielart = Art(AX)
        Else
            ' Example: entries X,X,Y,Y,Y,Z give runs 0–1, 2–4 and 5–5, so the text is "Klasse A -
            ' B: Art(X), Klasse C - E: Art(Y), Klasse F: Art(Z)". A run of length one names a
            ' single class.
            For IX = 1 To j
                If VonX(IX) = BisX(IX) Then
                    TeilName = "Klasse " & Klasse(VonX(IX))
                Else
                    TeilName = "Klasse " & Klasse(VonX(IX)) & " - " & Klasse(BisX(IX))
                End If
                Startlist_Spielart = Startlist_Spielart & TeilName & ": " & Art(Tblx(IX)) & ", "
            Next IX
            ' Cuts off the trailing ", " left by the last run.
            Startlist_Spielart = Strings.Left(Startlist_Spielart, Len(Startlist_Spielart) - 2)
        End If
    End Function

    ''' <summary>
    ''' When ITErfolg is set and the close did not come from a command, closing is routed through
    ''' Command10.
    ''' </summary>
    Private Sub FLochMannschaft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Short = e.Cancel
        If UnloadperCommand = False Then
            If ITErfolg Then
                Command10.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-sorts the names list each time another sort choice is picked.
    ''' </summary>
    Private Sub ComboSortiere_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSortiere.SelectedIndexChanged
        SortiereNamen()
    End Sub

    ''' <summary>
    ''' Mirrors GridStart_MouseMove for a row dragged out of GridStartB: a target inside GridStartB
    ''' or over GridNamen sets SDragB, and a target over GridStart sets SDragBA.
    ''' </summary>
    Private Sub GridStartB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStartB.MouseMove
        Dim ZeigeSchieber As Boolean
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If dragBoxFromMouseDown <> Rectangle.Empty Then
                If Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then
                    ZeigeSchieber = (e.X > 0 And e.X < GridStartB.Width - 6 And e.Y > 0 And e.Y < GridStartB.Height) Or (e.X > GridNamen.Left - GridStartB.Left And e.X < GridNamen.Left - GridStartB.Left + GridNamen.Width And e.Y > GridNamen.Top - GridStartB.Top And e.Y < GridNamen.Height)
                    If ZeigeSchieber Then
                        Cursor.Current = MyDropCursor
                        SDragB = True

                    Else
                        ' The range is GridStart's span in GridStartB coordinates. With
                        ' GridStart.Left 100, GridStart.Width 250 and GridStartB.Left 400, it
                        ' accepts e.X between -300 and -50.
                        ZeigeSchieber = (e.X > 0 - (GridStartB.Left - GridStart.Left) And e.X < 0 - (GridStartB.Left - GridStart.Left - GridStart.Width) And e.Y > GridNamen.Top - GridStartB.Top And e.Y < GridNamen.Height)
                        If ZeigeSchieber Then
                            Cursor.Current = MyDropCursor
                            SDragBA = True

                        Else
                            Cursor.Current = MyDragCursor
                            SDragA = False
                            SDragB = False
                            NDragA = False
                            NDragB = False
                            SDragAB = False
                            SDragBA = False
                        End If
                    End If
                End If
            End If
        Else
            dragBoxFromMouseDown = Rectangle.Empty
            SDragA = False
            SDragB = False
            NDragA = False
            NDragB = False
            SDragAB = False
            SDragBA = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors GridStart_MouseUp for a drag that started in GridStartB. SDragBA is checked before
    ''' SDragB, so a pass over GridStart sends the drop there.
    ''' </summary>
    Private Sub GridStartB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridStartB.MouseUp
        e = MausBeimLoslassen(GridStartB, e)
        Dim AltReihe As Short
        Dim NReihe As Short
        Dim NGrid As Short
        Dim hti As DataGridView.HitTestInfo
        Dim R1 As Integer
        Dim G1 As Integer
        If Not NDragA And Not NDragB And Not SDragA And Not SDragB And Not SDragAB And Not SDragBA Then Exit Sub
        hti = GridStartB.HitTest(e.X, e.Y)
        NReihe = RowSelected(GridStartB)
        AltReihe = RowSelected(GridNamen)
        NGrid = RowSelected(GridStart)

        If Cursor.Current.Equals(MyDropCursor) Then
            If GridStartB.Rows(NReihe).DefaultCellStyle.ForeColor = Color.Red Then
                Warnung()
            Else
                If (e.X > GridNamen.Left - GridStartB.Left And e.X < GridNamen.Left - GridStartB.Left + GridNamen.Width - 12) And e.Y >= 0 And e.Y < GridNamen.Height Then
                    If GridStartB.Rows(NReihe).DefaultCellStyle.ForeColor = Color.Red Then
                        Warnung()
                    Else
                        NDragB = True
                        Transfer_StartName(GridStartB, NReihe)
                        SortiereNamen()

                    End If
                Else
                    If SDragBA Then
                        ' Shifts the point from GridStartB into GridStart coordinates. With
                        ' GridStartB.Left 400, GridStart.Left 100 and e.X -250, R1 becomes 50.
                        R1 = GridStartB.Left - GridStart.Left + e.X
                        G1 = GridStartB.Top - GridStart.Top + e.Y
                        hti = GridStart.HitTest(R1, G1)
                        If hti.RowIndex = -1 Then GoTo ende

                        If GridStart.Rows(hti.RowIndex).DefaultCellStyle.ForeColor = Color.Red Then
                            Warnung()
                        Else
                            Transfer_StartStart(GridStartB, GridStart, NReihe, hti.RowIndex)
                        End If

                    Else
                        If hti.RowIndex = -1 Then GoTo ende
                        If SDragB Then
                            If GridStartB.Rows(hti.RowIndex).DefaultCellStyle.ForeColor = Color.Red Then
                                Warnung()
                                GoTo ende
                            End If
                            ' Dropping a row onto itself moves nothing.
                            If AlteReihe = hti.RowIndex Then GoTo ende
                            Transfer_StartStart(GridStartB, GridStartB, AlteReihe, hti.RowIndex)
                            SortiereNamen()
                        End If
                        ' A pending NDragB places the selected GridNamen row into the hit row of
                        ' GridStartB.
                        If NDragB Then
                            Transfer_NameStart(AltReihe, GridStartB, hti.RowIndex, "")
                        End If
                        BeschrifteNeueReihe(GridStartB, hti.RowIndex)
                    End If
                End If
            End If
        End If
' All drag flags are cleared on every path, just as in GridStart_MouseUp.
ende:
        NDragA = False
        NDragB = False
        SDragA = False
        SDragB = False
        SDragAB = False
        SDragBA = False
    End Sub

    Private Sub GridStart_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridStart.Move
    End Sub

    Private Sub GridStart_MultiSelectChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridStart.MultiSelectChanged
    End Sub

    ''' <summary>
    ''' Keeps both start grids showing the same first row, so their rows stay side by side.
    ''' </summary>
    Private Sub GridStart_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles GridStart.Scroll
        GridStartB.FirstDisplayedScrollingRowIndex = GridStart.FirstDisplayedScrollingRowIndex
    End Sub

    Private Sub GridStartB_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles GridStartB.Scroll
        GridStart.FirstDisplayedScrollingRowIndex = GridStartB.FirstDisplayedScrollingRowIndex
    End Sub


    Sub Warnung()
        Dim MsgA As MsgBoxResult
        ' Style 64 shows the information icon. The message text comes from res entry "387".
        MsgA = MsgBox(res("387"), 64, "Master of Tournaments©")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens help for this form's HelpContextID.
        WinHelp(Me, HelpContextID)

    End Sub

    Private Sub T_MannschaftA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_MannschaftA.TextChanged
        ' Text changes made while Erst is set are not recorded in GChange.
        If Not Erst Then GChange = True
    End Sub
    Private Sub T_MannschaftB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_MannschaftB.TextChanged
        If Not Erst Then GChange = True
    End Sub

    ''' <summary>
    ''' The drag that the MouseMove handlers follow starts here: it begins once the pointer leaves
    ''' this box around the point where the left button went down.
    ''' </summary>
    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridNamen.MouseDown, GridStart.MouseDown, GridStartB.MouseDown
        Dim D As Size = SystemInformation.DragSize
        ' The box is DragSize and is centred on the press point. For a 4×4 DragSize and a press at
        ' (10,20), it is (8,18,4,4). Any button other than left stores Empty, which the MouseMove
        ' handlers treat as no drag.
        dragBoxFromMouseDown = IIf(e.Button = System.Windows.Forms.MouseButtons.Left, New Rectangle(e.X - D.Width \ 2, e.Y - D.Height \ 2, D.Width, D.Height), Rectangle.Empty)
    End Sub
End Class
