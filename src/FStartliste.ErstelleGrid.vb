' Sets up the start-list form's grids, reacts to the option and start buttons, and builds a header
' text for printing. ErstelleGrid builds column layouts from comma-separated "width#text" entries
' in the chosen language. It places GridStart and GridNamen relative to Frame1, _Label2_6,
' Command1, ComboSortiere and Command7, so those controls must already be laid out. Each start
' button's MouseDown calls HoleStartzuvor before its MouseUp calls IniStart with a mode number.
' The page-settings handler picks A4 and centres the text. Schreibe_Txt combines Datum.dat and
' PlatzOrd.dat into Ü.txt.
Option Strict Off
Option Explicit On
Partial Friend Class FStartliste
    Inherits System.Windows.Forms.Form
	Private Shared IsInitializing As Boolean
	
	''' <summary>
	''' Text written after res("415") in the Ü.txt header by Schreibe_Txt.
	''' </summary>
	Private DStartArt As String
	''' <summary>
	''' Appended to the game-type line of the Ü.txt header.
	''' </summary>
	Private D_vw As String
	
	Public WithEvents Command10 As System.Windows.Forms.Button
	Public WithEvents Command7 As System.Windows.Forms.Button
	Public WithEvents _Command5_1 As System.Windows.Forms.Button
	Public WithEvents _Command5_0 As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Friend WithEvents PD_Druck As System.Drawing.Printing.PrintDocument
	
  Public Sub ErstelleGrid()
    Dim A As String
    Dim Naht, NDt As String
    ' Both languages use this caption for the fourth column of GridNamen and the sixth column of
    ' GridStart.
    A = IIf(Tage.Mannschaft, "Team", "Club")
    If Sprache = "D" Then
      Naht = "450#Name1,150#SpV4,450#" & A & "1,300#1,300#1,300#1,"
      ' The number 430 is concatenated as text, giving an entry such as "430#Club1".
      NDt = "60#Nr4,80#Tee4,130#S-Zeit4,330#Name1,90#TSpV4," & 430 & "#" & A & "1,400#1,400#1,400#1,"
    Else
      Naht = "450#Name1,150#Hcp4,450#" & A & "1,300#1,300#1,300#1,"
      NDt = "60#No4,80#Tee4,130#S-time4,330#Name1,90#pHcp4," & 430 & "#" & A & "1,400#1,400#1,400#1,"
    End If
    With GridStart
      .Left = _Label2_6.Left
      ' GridStart runs from its left margin to Command1 less the same margin, e.g. left 8 and
      ' Command1.Left 500 give width 484.
      .Width = Command1.Left - 2 * .Left
      ErstelleDgv(GridStart, .Width, NDt, False)
      .RowCount = 0
      ' This is set after ErstelleDgv and exceeds the nine entries in NDt.
      .ColumnCount = 14
      ' Frame1's bottom plus Frame1.Left minus the right edge of _Label2_6, e.g. top 40, height
      ' 100, Frame1.Left 200, label 8+100 give 232.
      .Top = Frame1.Top + Frame1.Height + Frame1.Left - (_Label2_6.Left + _Label2_6.Width)
      .Left = _Label2_6.Left
      ' Both main grids end 3 pixels above Command7.
      .Height = Command7.Top - .Top - 3
    End With
    With GridNamen
      ' GridNamen takes the client width right of Command1, less two label-left margins.
      .Width = Me.ClientRectangle.Width - Command1.Left - Command1.Width - 2 * _Label2_6.Left
      ErstelleDgv(GridNamen, .Width, Naht, False)
      .RowCount = 1
      .ColumnCount = 9
      ' The gap after Command1 equals GridStart.Left, which was set above.
      .Left = Command1.Left + Command1.Width + GridStart.Left
      .Top = ComboSortiere.Top + ComboSortiere.Height + 3
      .Height = Command7.Top - .Top - 3
    End With
    Naht = "300#Nr4,300#Tee4,300#S-Zeit4,2200#Name1,600#SpV4,2200#Club1,"
    ErstelleDgv(_GridSKopie_0, 0, Naht, False)
    With _GridSKopie_0
      .RowCount = 0
      .ColumnCount = 7
    End With
    ErstelleDgv(_GridSKopie_0, 0, Naht, False)
    With GridStartBeginn
      .ColumnCount = 10
    End With
    With GridStartEnde
      .ColumnCount = 10
    End With
    With GridN
      .ColumnCount = 10
    End With
    ' SortiereStartzeiten sorts the flights in Grid1 by time key (0) and record number (1).
    Grid1.ColumnCount = 2
  End Sub
  Private Sub FStartliste_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    Dim Cancel As Short = eventArgs.Cancel
    ' A close that did not come from a command, once ITErfolg is set, is sent through Command10.
    If Not UnloadperCommand And ITErfolg Then
      Command10.PerformClick()
    End If
  End Sub
  Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
    ' The shared flag suppresses these handlers while it is set.
    If IsInitializing Then Exit Sub
    ' Checked is read late-bound on the sender, which Option Strict Off permits.
    If eventSender.Checked Then
      ' Option3 disables both _Command5 buttons, Option4 enables only _Command5_1, and Options 5
      ' to 7 enable both.
      _Command5_0.Enabled = False
      _Command5_1.Enabled = False
    End If
  End Sub
  Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
    If IsInitializing Then Exit Sub
    If eventSender.Checked Then
      If Option4.Checked Then
        _Command5_1.Enabled = True
        _Command5_0.Enabled = False
      End If
    End If
  End Sub
  Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
    If IsInitializing Then Exit Sub
    If eventSender.Checked Then
      _Command5_1.Enabled = True
      _Command5_0.Enabled = True
    End If
  End Sub
  Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option6.CheckedChanged
    If IsInitializing Then Exit Sub
    If eventSender.Checked Then
      _Command5_0.Enabled = True
      _Command5_1.Enabled = True
    End If
  End Sub
  Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option7.CheckedChanged
    If IsInitializing Then Exit Sub
    If eventSender.Checked Then
      _Command5_0.Enabled = True
      _Command5_1.Enabled = True
    End If
  End Sub
  Private Sub Start2Tees_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Start2Tees.MouseDown
    ' Each start button calls HoleStartzuvor on press and IniStart on release: 1 for StartNormal,
    ' 2 for StartKanone, 3 for Start2Tees.
    HoleStartzuvor()
  End Sub
  Private Sub Start2Tees_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Start2Tees.MouseUp
    IniStart(3)
  End Sub
  Private Sub StartKanone_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartKanone.MouseDown
    HoleStartzuvor()
  End Sub
  Private Sub StartKanone_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartKanone.MouseUp
    IniStart(2)
  End Sub
  Private Sub StartNormal_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartNormal.MouseDown
    HoleStartzuvor()
  End Sub
  Private Sub StartNormal_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles StartNormal.MouseUp
    IniStart(1)
  End Sub
  Private Sub PD_Druck_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PD_Druck.QueryPageSettings
    Const Zeile As Single = 92
    Dim Size As Single
    Dim Ri As Short
    With e.PageSettings
      TxtL = 2
      .Landscape = False
      ' Takes the first A4 size the printer offers and keeps the default if it offers none.
      For Ri = 0 To PD_Druck.PrinterSettings.PaperSizes.Count - 1
        With PD_Druck.PrinterSettings.PaperSizes.Item(Ri)
          If .Kind = Drawing.Printing.PaperKind.A4 Then
            e.PageSettings.PaperSize = PD_Druck.PrinterSettings.PaperSizes(Ri)
            Exit For
          End If
        End With
      Next Ri
      ' Druckbereich runs before PrintableArea is read.
      Druckbereich(e.PageSettings)
      ' PrintableArea is in hundredths of an inch, and times 0.254 gives millimetres, e.g. 800
      ' gives 203.2.
      Size = .PrintableArea.Width * 0.254 'Din4-Breite cm
      Din4Höhe = .PrintableArea.Height * 0.254
      ' The text block is Zeile × TxtL = 184 wide, so with 203.2 the left margin is (203.2 − 184)
      ' / 2 = 9.6.
      .Margins.Left = (Size - Zeile * TxtL) / 2
      .Margins.Top = 10
    End With
  End Sub
	Public Sub Schreibe_Txt(Optional ByVal Wunsch As String = "")
		Dim SDP As PlatzZuordnungsTyp
		Dim Z As Short
		Dim LO2 As Short
		Dim UeText, InhaltS As String
		Dim D2 As DatumTyp
		Dim dA(0) As Short
		
		Const Space As String = "     "
		' One FreeFile number serves three files in turn, and each is closed before the next
		' opens.
		LO2 = FreeFile
		' With the record length set to Len(D2), record 1 fills the whole DatumTyp.
		FileOpen(LO2, "Datum.dat", OpenMode.Random, RecordLength:=Len(D2))
		FileGet(LO2, D2, 1)
		FileClose(LO2)
		
		InhaltS = TurnierName() & " - " & RTrim(D2.Turnier) & VBTrenn
		
		' An empty Wunsch selects res("443"), and any other value selects res("446").
		If Wunsch = "" Then InhaltS = InhaltS & res("443") & " " & SchreibDat(D2.Datum, False) & VBTrenn Else InhaltS = InhaltS & res("446") & " " & SchreibDat(D2.Datum, False) & VBTrenn
		InhaltS = InhaltS & Turnierart(D2.Turnierart, Nothing) & " · " & Startlist_Spielart(D2) & " · " & D_vw & VBTrenn & res("415") & ": " & DStartArt & VBTrenn
		InhaltS = InhaltS & "" & VBTrenn
		
		FileOpen(LO2, "PlatzOrd.dat", OpenMode.Random, RecordLength:=Len(SDP))
		' The record count is the file length divided by the record size, so an empty file adds no
		' course lines.
		For Z = 1 To CShort(LOF(LO2) / Len(SDP))
			FileGet(LO2, SDP, Z)
			' AbschlagGeschlecht 0 selects res("171"), and any other value selects res("170").
			UeText = IIf(SDP.AbschlagGeschlecht = 0, res("171") & ":", res("170") & ":")
			InhaltS = InhaltS & "Platz=" & RTrim(SDP.Name) & Space & "Par: " & SDP.PPar.ToString & Space & "Slope: " & SDP.Slope.ToString & Space & "Course rating: " & String.Format("{0:0.0}", SDP.CR) & Space & UeText & " " & Schreib_Farbe(SDP.Farbe, False) & VBTrenn
		Next Z
		FileClose(LO2)
		
		Tod("Ü.txt")
		' Binary mode does not truncate, and FilePut writes the string from byte 1.
		FileOpen(LO2, "Ü.txt", OpenMode.Binary)
		FilePut(LO2, InhaltS, 1)
		FileClose(LO2)
		
	End Sub
End Class
