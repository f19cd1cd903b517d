' Runs a Windows Forms entry grid whose columns are parallel 27-element text box arrays (TLoch,
' TPar, Laenge, TVor1, TVor2), plus rating and slope boxes for the chosen tee. The shared event
' handlers find which box raised an event by comparing the sender with each array element by
' reference. They then filter keystrokes and move focus between the columns and Command2. ZIndex
' is the last used column index, and CheckLänge decides whether the Laenge boxes lie on the
' navigation path. AbschlagClick fills the rating and slope boxes from the Wert_ tables, picked by
' OptionG0, PlNr and LetzterAbschlag. When Action equals 3, the TLoch, TPar, TVor1 and TVor2 key
' filters swallow every keystroke.
Option Strict Off
Option Explicit On

Imports System.Math
Partial Friend Class fplatzNeu
	Inherits System.Windows.Forms.Form
		''' <summary>
		''' Shared flag that is True only while the constructor runs InitializeComponent.
		''' AbschlagClick returns at once while it is set, so nothing fired during designer setup
		''' can read the Wert_ tables.
		''' </summary>
		Private Shared IsInitializing As Boolean

	Public Sub New()
		' Set before InitializeComponent and cleared after it. If the constructor fails in
		' between, the shared flag stays True.
		IsInitializing = True
		InitializeComponent()
		IsInitializing = False
	End Sub
	
	
	
	''' <summary>
	''' First index into the Wert_ tables (0 to 2).
	''' </summary>
	Dim PlNr As Short
	Dim NotTab As Boolean
	''' <summary>
	''' Highest used index in the 27-slot column arrays. Navigation treats the value 26 (all 27
	''' boxes, TVor2 in use) differently from other values. Only 17 gets a special case in
	''' TPar_KeyDown.
	''' </summary>
	Dim ZIndex As Short
	
	''' <summary>
	''' Rating and slope tables indexed (PlNr, LetzterAbschlag - 1). The value -1000 marks an empty
	''' entry, which AbschlagClick shows as a blank box.
	''' </summary>
	Dim Wert_CR_m(2, 6) As Single
	Dim Wert_Slope_m(2, 6) As Short
	Dim Wert_CR_f(2, 6) As Single
	Dim Wert_Slope_f(2, 6) As Short
	
    ''' <summary>
    ''' When this equals 3, the TLoch, TPar, TVor1 and TVor2 KeyPress handlers mark every key as
    ''' handled, so no typing reaches those boxes.
    ''' </summary>
    Dim Action As Integer
    ''' <summary>
    ''' One-based tee number. AbschlagClick subtracts 1 to get the second table index, so valid
    ''' values are 1 to 7.
    ''' </summary>
    Dim LetzterAbschlag As Short
    ''' <summary>
    ''' True while CR/slope values are stored, so the tee options do not start AbschlagClick.
    ''' </summary>
    Dim Eingabestop As Boolean
    Dim Comb As Short
    Dim LastDS As Short
    ''' <summary>
    ''' Column-header labels over the 27 hole columns, created at run time
    ''' </summary>
    Dim IndexLOben(26) As Label

    ''' <summary>
    ''' TextFeld BGA-Längen
    ''' </summary>
    Dim Laenge(26) As TextBox

    '''<summary>
    '''TextFeld Lochnummer
    '''</summary>
    Dim TLoch(26) As TextBox

    '''<summary>
    '''TextFeld Par
    '''</summary>
    Dim TPar(26) As TextBox

    '''<summary>
    '''TextFeld Vorgabe Zählspielern
    '''</summary>
    Dim TVor1(26) As TextBox

    '''<summary>
    '''TextFeld Vorgabe Erstspieler
    '''</summary>
    Dim TVor2(26) As TextBox

#Region "Windows-Form-Designer"
	Public WithEvents Command2 As System.Windows.Forms.Button
#End Region 

    ''' <summary>
    ''' Finds the clicked par box by reference. If the sender is not in TPar, Index keeps its
    ''' default 0 and the first box is used. The trimmed text is written back and fully selected, so
    ''' the next keystroke replaces it.
    ''' </summary>
    Private Sub TPar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox
        Dim myText As String
        EinText = sender
        For i = LBound(TPar) To UBound(TPar)
            If TPar(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next i
        myText = Trim(TPar(Index).Text)
        If Len(myText) > 0 Then
            With TPar(Index)
                .Text = myText
                .SelectionStart = 0
                .SelectionLength = Len(myText)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same selection behaviour as the click handler, for focus arriving by keyboard or code.
    ''' </summary>
    Private Sub TPar_Enter(ByVal Sender As Object, ByVal eventArgs As EventArgs)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox
        Dim myText As String
        EinText = Sender
        For i = LBound(TPar) To UBound(TPar)
            If TPar(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next i
        myText = Trim(TPar(Index).Text)
        If Len(myText) > 0 Then
            With TPar(Index)
                .Text = myText
                .SelectionStart = 0
                .SelectionLength = Len(myText)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Arrow-key navigation out of a par box. Up and Down move within the column, and Down from the
    ''' last box (Index = ZIndex) jumps to the top of the next column. Right goes to the same row of
    ''' Laenge when CheckLänge is checked, and to TVor1 otherwise.
    ''' </summary>
    Private Sub TPar_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox = eventSender
        For i = LBound(TPar) To UBound(TPar)
            If TPar(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next
        NotTab = True
        If CheckLänge.CheckState = System.Windows.Forms.CheckState.Checked Then
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Left
                    ' Left reaches back nine slots into the handicap columns. Example: Index 12
                    ' with ZIndex 17 focuses TVor1(3). With any other ZIndex it focuses TVor2(3).
                    ' Indexes below 9 have no left neighbour and do nothing.
                    If Index - 9 >= 0 Then
                        If ZIndex = 17 Then
                            TVor1(Index - 9).Focus()
                        Else
                            TVor2(Index - 9).Focus()
                        End If
                    End If
                Case System.Windows.Forms.Keys.Up
                    If Index > 0 Then
                        TPar(Index - 1).Focus()
                    End If
                Case System.Windows.Forms.Keys.Right
                    Laenge(Index).Focus()
                Case Windows.Forms.Keys.Down
                    If Index < ZIndex Then
                        TPar(Index + 1).Focus()
                    Else
                        Laenge(0).Focus()
                    End If
            End Select
        Else
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Left
                    If Index - 9 >= 0 Then
                        If ZIndex = 17 Then
                            TVor1(Index - 9).Focus()
                        Else
                            TVor2(Index - 9).Focus()
                        End If
                    End If
                Case System.Windows.Forms.Keys.Up
                    If Index > 0 Then
                        TPar(Index - 1).Focus()
                    End If
                Case System.Windows.Forms.Keys.Right
                    TVor1(Index).Focus()
                Case Windows.Forms.Keys.Down
                    If Index < ZIndex Then
                        TPar(Index + 1).Focus()
                    Else
                        TVor1(0).Focus()
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Accepts only the digits 3 to 6, Return, Backspace and Tab. A digit or Return completes the
    ''' box and moves focus to the next par box, or past the last one into the next column.
    ''' </summary>
    Private Sub TPar_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox = eventSender
        For i = LBound(TPar) To UBound(TPar)
            If TPar(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next
        If Action = 3 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                ' Keys.D3 to Keys.D6 have the same numeric values as the characters '3' to '6',
                ' and Keys.Return equals the carriage-return code 13. Because of this, the key
                ' enums can be compared with the character code.
                Case System.Windows.Forms.Keys.D3 To System.Windows.Forms.Keys.D6, System.Windows.Forms.Keys.Return
                    If KeyAscii = System.Windows.Forms.Keys.Return Then
                        KeyAscii = 0
                    Else
                        ' The box is emptied before the digit is processed. Handled stays False,
                        ' so the typed digit becomes the box's only content, and each par box
                        ' holds one digit.
                        TPar(Index).Text = ""
                    End If
                    If Index < ZIndex Then
                        TPar(Index + 1).Focus()
                    Else
                        ' A CheckState of 1 is Checked. After the last par box, the Laenge column
                        ' comes next when it is active, and the TVor1 column otherwise.
                        If CheckLänge.CheckState = 1 Then
                            Laenge(0).Focus()
                        Else
                            TVor1(0).Focus()
                        End If
                    End If
                Case System.Windows.Forms.Keys.Back
                ' Unlike Return, Tab after the last par box always goes to TVor1(0), whatever
                ' CheckLänge says.
                Case System.Windows.Forms.Keys.Tab
                    If Index < ZIndex Then
                        TPar(Index + 1).Focus()
                    Else
                        TVor1(0).Focus()
                    End If
                Case Else
                    KeyAscii = 0
            End Select
        End If
        ' Every rejected or consumed key was set to 0 above. Marking it handled stops the text box
        ' from inserting it.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

   
    ''' <summary>
    ''' Leaving the slope box triggers ÜbertrageWerte.
    ''' </summary>
    Private Sub TSlope_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TSlope.Leave
        ÜbertrageWerte()
    End Sub
    ''' <summary>
    ''' Trims and selects the whole text of the clicked TVor1 box, using the same reference lookup
    ''' as the par handlers.
    ''' </summary>
    Private Sub TVor1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox
        Dim myreadonly As Boolean
        Dim myText As String
        EinText = sender
        For i = LBound(TVor1) To UBound(TVor1)
            If TVor1(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next i
        myreadonly = TVor1(Index).ReadOnly
        myText = Trim(TVor1(Index).Text)
        If Len(myText) > 0 Then
            With TVor1(Index)
                .Text = myText
                .SelectionStart = 0
                .SelectionLength = Len(myText)
            End With
        End If
    End Sub
    Private Sub TVor1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox = eventSender
        Dim myText As String
        For i = LBound(TVor1) To UBound(TVor1)
            If TVor1(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next i
        myText = Trim(TVor1(Index).Text)
        If Len(myText) > 0 Then
            With TVor1(Index)
                .Text = myText
                .SelectionStart = 0
                .SelectionLength = Len(myText)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Arrow navigation in the TVor1 column. Left and Up-from-top lead to the Laenge column when
    ''' CheckLänge is checked, and to the par column otherwise. Down from the last box goes to
    ''' TVor2(0) when ZIndex is 26, and to Command2 otherwise.
    ''' </summary>
    Private Sub TVor1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox = eventSender
        For i = LBound(TVor1) To UBound(TVor1)
            If TVor1(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next i
        If CheckLänge.CheckState = 1 Then
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Left
                    Laenge(Index).Focus()
                Case System.Windows.Forms.Keys.Up
                    If Index > 0 Then
                        TVor1(Index - 1).Focus()
                    Else
                        Laenge(ZIndex).Focus()
                    End If
                Case System.Windows.Forms.Keys.Right
                    ' Without a TVor2 column, Right wraps to the par box nine slots further down.
                    ' Example: ZIndex 17 and Index 4 give TPar(13). Index 9 or higher fails Index
                    ' < ZIndex - 8 and stays put.
                    If ZIndex = 26 Then
                        TVor2(Index).Focus()
                    Else
                        If Index < ZIndex - 8 Then
                            TPar(Index + 9).Focus()
                        End If
                    End If
                Case Windows.Forms.Keys.Down
                    If Index < ZIndex Then
                        TVor1(Index + 1).Focus()
                    Else
                        If ZIndex = 26 Then
                            TVor2(0).Focus()
                        Else
                            Command2.Focus()
                        End If
                    End If
            End Select
        Else
            Select Case KeyCode
                Case System.Windows.Forms.Keys.Left
                    TPar(Index).Focus()
                Case System.Windows.Forms.Keys.Up
                    If Index > 0 Then
                        TVor1(Index - 1).Focus()
                    Else
                        TPar(ZIndex).Focus()
                    End If
                Case System.Windows.Forms.Keys.Right
                    If ZIndex = 26 Then
                        TVor2(Index).Focus()
                    Else
                        If Index < ZIndex - 8 Then
                            TPar(Index + 9).Focus()
                        End If
                    End If
                Case Windows.Forms.Keys.Down
                    If Index < ZIndex Then
                        TVor1(Index + 1).Focus()
                    Else
                        If ZIndex = 26 Then
                            TVor2(0).Focus()
                        Else
                            Command2.Focus()
                        End If
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Accepts values of one or two digits, where a two-digit value must start with 1. Focus moves
    ''' on as soon as the value is complete.
    ''' </summary>
    Private Sub TVor1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short
        Dim i As Integer
        Dim EinText As TextBox = eventSender
        For i = LBound(TVor1) To UBound(TVor1)
            If TVor1(i) Is EinText Then
                Index = i
                Exit For
            End If
        Next
        If Action = 3 Then
            KeyAscii = 0
        Else
            ' Any selection (for example the full-text selection set on Enter) is cleared first,
            ' so typing replaces the old value instead of inserting into it.
            If TVor1(Index).SelectionLength > 0 Then TVor1(Index).Text = ""
            Select Case KeyAscii
                ' Example: an empty box and '7' moves on at once, leaving "7". An empty box and
                ' '1' stays to wait for a second digit, and a second '4' gives "14" and moves on.
                ' A box that already holds two or more characters is emptied, so the key starts
                ' over.
                Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9
                    If Len(TVor1(Index).Text) = 1 Then
                        nächstesTextfeldVor1(Index)
                    Else
                        If Len(TVor1(Index).Text) = 0 And Not KeyAscii = System.Windows.Forms.Keys.D1 Then
                            nächstesTextfeldVor1(Index)
                        Else
                            TVor1(Index).Text = ""
                        End If
                    End If
                Case System.Windows.Forms.Keys.Tab
                    nächstesTextfeldVor1(Index)
                Case System.Windows.Forms.Keys.Back
                Case Else
                    KeyAscii = 0
            End Select
        End If

        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Lets only digits and Backspace into a hole-number box.
    ''' </summary>
    Private Sub TLoch_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short
        Dim EinText As TextBox = eventSender
        ' The loop takes its bounds from TVor1, which has the same 0 to 26 range as TLoch, so
        ' every hole box is covered.
        For Index = LBound(TVor1) To UBound(TVor1)
            If TLoch(Index) Is EinText Then Exit For
        Next
        If Action = 3 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9 'Ziffern
                Case System.Windows.Forms.Keys.Back 'Bsp
                Case Else
                    KeyAscii = 0
            End Select
        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Moves focus to the next TVor1 box. After the last one it goes to the top of TVor2 if that
    ''' column is visible, and to Command2 otherwise.
    ''' </summary>
    Public Sub nächstesTextfeldVor1(ByVal index As Integer)
        If index < ZIndex Then
            TVor1(index + 1).Focus()
        Else
            If TVor2(0).Visible Then
                TVor2(0).Focus()
            Else
                Command2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the next TVor2 box, or to Command2 after the last one (Index = ZIndex).
    ''' </summary>
    Public Sub nächstesTextfeldVor2(ByVal index As Integer)
        If index < ZIndex Then
            TVor2(index + 1).Focus()
        Else
            Command2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Copies the stored rating and slope for table row PlNr and tee LetzterAbschlag into the entry
    ''' boxes. The _m tables are used when OptionG0 is checked, and the _f tables otherwise. Entries
    ''' marked -1000 leave the boxes blank.
    ''' </summary>
    Public Sub AbschlagClick()
        If IsInitializing Then Exit Sub
        If OptionG0.Checked Then
            ' LetzterAbschlag must be at least 1, because 0 would give the index -1 and fail the
            ' array access.
            If Wert_CR_m(PlNr, LetzterAbschlag - 1) <> -1000 Then
                ' The rating is split by ZehnerWert and EinerWert into the two boxes TCR_Z and
                ' TCR_E. CInt rounds each part to a whole number, with halves going to the even
                ' neighbour.
                TCR_Z.Text = CStr(CInt(ZehnerWert(Wert_CR_m(PlNr, LetzterAbschlag - 1))))
                TCR_E.Text = CStr(CInt(EinerWert(Wert_CR_m(PlNr, LetzterAbschlag - 1))))
            Else
                TCR_Z.Text = ""
                TCR_E.Text = ""
            End If
            If Wert_Slope_m(PlNr, LetzterAbschlag - 1) <> -1000 Then
                TSlope.Text = (Wert_Slope_m(PlNr, LetzterAbschlag - 1).ToString)
            Else
                TSlope.Text = ""
            End If
        Else
            If Wert_CR_f(PlNr, LetzterAbschlag - 1) <> -1000 Then
                TCR_Z.Text = CStr(CInt(ZehnerWert(Wert_CR_f(PlNr, LetzterAbschlag - 1))))
                TCR_E.Text = CStr(CInt(EinerWert(Wert_CR_f(PlNr, LetzterAbschlag - 1))))
            Else
                TCR_Z.Text = ""
                TCR_E.Text = ""
            End If
            If Wert_Slope_f(PlNr, LetzterAbschlag - 1) <> -1000 Then
                TSlope.Text = (Wert_Slope_f(PlNr, LetzterAbschlag - 1).ToString)
            Else
                TSlope.Text = ""
            End If
        End If
        ' Focus ends on the first rating box, ready for editing.
        TCR_Z.Focus()
    End Sub

   
    ''' <summary>
    ''' If FormattedText_Slope reports True, the whole slope text is selected so typing replaces it.
    ''' Otherwise the caret is placed at the start.
    ''' </summary>
    Private Sub TSlope_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TSlope.Enter
        If FormattedText_Slope() Then
            TSlope.SelectAll()
        Else
            TSlope.SelectionStart = 0
        End If
    End Sub

    ''' <summary>
    ''' Slope key filtering is delegated to KeyPressEvents. This box has no Action check of its own
    ''' here.
    ''' </summary>
    Private Sub TSlope_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles TSlope.KeyPress
        KeyPressEvents(TSlope, eventArgs)
    End Sub

	''' <summary>
	''' Trims and selects the clicked TVor2 box, the same way as the other columns.
	''' </summary>
	Private Sub TVor2_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox
		Dim myText As String
		EinText = sender
		For i = LBound(TVor2) To UBound(TVor2)
			If TVor2(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next i
		myText = Trim(TVor2(Index).Text)
		If Len(myText) > 0 Then
			With TVor2(Index)
				.Text = myText
				.SelectionStart = 0
				.SelectionLength = Len(myText)
			End With
		End If
	End Sub
	Private Sub TVor2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox = eventSender
		Dim myText As String
		For i = LBound(TVor2) To UBound(TVor2)
			If TVor2(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next i
		myText = Trim(TVor2(Index).Text)
		If Len(myText) > 0 Then
			With TVor2(Index)
				.Text = myText
				.SelectionStart = 0
				.SelectionLength = Len(myText)
			End With
		End If
	End Sub
	''' <summary>
	''' Navigation in the TVor2 column does not depend on CheckLänge. Left goes to TVor1 on the same
	''' row, and Up from the top goes to the last TVor1 box. Right goes nine slots on in the par
	''' column while Index &lt; ZIndex - 8, and Down after the last box goes to Command2.
	''' </summary>
	Private Sub TVor2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox = eventSender
		For i = LBound(TVor2) To UBound(TVor2)
			If TVor2(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next i
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Left
				TVor1(Index).Focus()
			Case System.Windows.Forms.Keys.Up
				If Index > 0 Then
					TVor2(Index - 1).Focus()
				Else
					TVor1(ZIndex).Focus()
				End If
			Case System.Windows.Forms.Keys.Right
				If Index < ZIndex - 8 Then
					TPar(Index + 9).Focus()
				End If
			Case Windows.Forms.Keys.Down
				If Index < ZIndex Then
					TVor2(Index + 1).Focus()
				Else
					Command2.Focus()
				End If
		End Select
	End Sub
	''' <summary>
	''' Same one-or-two-digit rule as TVor1_KeyPress, but it hands off through nächstesTextfeldVor2.
	''' </summary>
	Private Sub TVor2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox = eventSender
		For i = LBound(TVor2) To UBound(TVor2)
			If TVor2(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next
        If Action = 3 Then
            KeyAscii = 0
        Else
            If TVor2(Index).SelectionLength > 0 Then TVor2(Index).Text = ""
            Select Case KeyAscii
                Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9
                    If Len(TVor2(Index).Text) = 1 Then
                        nächstesTextfeldVor2(Index)
                    Else
                        If Len(TVor2(Index).Text) = 0 And Not KeyAscii = System.Windows.Forms.Keys.D1 Then
                            nächstesTextfeldVor2(Index)
                        Else
                            TVor2(Index).Text = ""
                        End If
                    End If
                Case System.Windows.Forms.Keys.Tab
                    ' Unlike in TVor1, the Tab key is consumed here before focus moves, so the
                    ' text box never sees it.
                    KeyAscii = 0
                    nächstesTextfeldVor2(Index)
                Case System.Windows.Forms.Keys.Back
                Case Else
                    KeyAscii = 0
            End Select
        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	''' <summary>
	''' When focus leaves the last TVor2 box (Index &gt;= ZIndex) for anything other than Command2,
	''' focus is pulled to Command2.
	''' </summary>
	Private Sub TVor2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox = eventSender
		For i = LBound(TVor2) To UBound(TVor2)
			If TVor2(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next
		' ActiveControl is compared by its Name. Leaving towards Command2 is left alone.
		If Me.ActiveControl.Name = "Command2" Then
		ElseIf Index >= ZIndex Then 
			Command2.Focus()
		End If
	End Sub
	''' <summary>
	''' Colours a hole-number box LightSeaGreen once focus leaves it, whatever its content.
	''' </summary>
	Private Sub TLoch_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Short
		Dim i As Integer
		Dim EinText As TextBox = eventSender
		For i = LBound(TVor2) To UBound(TVor2)
			If TLoch(i) Is EinText Then
				Index = i
				Exit For
			End If
		Next
		TLoch(Index).BackColor = System.Drawing.Color.LightSeaGreen
	End Sub
	
	
End Class
