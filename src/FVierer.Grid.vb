' Filters the price records against the game types stored in Datum.dat and handles this form's
' menus, combo box, toolbar and result grid. Most handlers first read record 1 of Datum.dat into a
' DatumTyp and close the file before acting on it. The scoring combo calls NeueGridzeile to lay
' out Grid1's columns before Spielauswertung refills the grid. Several handlers end by setting
' ErstTimer and starting Timer1.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Printing

Partial Class FVierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level rather than local, so the loop counter value left by PrüfPreise stays on the form
    ''' after the call.
    ''' </summary>
    Dim p As Short


    ''' <summary>
    ''' Copies to Pr.dat each record of Preise.dat whose classes resolve to a single non-empty game
    ''' type, then puts Pr.dat in place of Preise.dat. Returns True only when at least one record
    ''' was kept; it returns the default False when Preise.dat does not exist or no record passes.
    ''' </summary>
    Public Function PrüfPreise() As Boolean
        Dim Preis As PreisTyp
        Dim Datum As DatumTyp
        Dim WP, Lpz, Sfg1, WPerster As String
        Dim fNummer, fNummerPr, Anz, Lgn, Zlr As Short
        Dim WP_fehlt, Gültig As Boolean
        ' Flags indexed directly by the class numbers parsed from NettoKlassen; slots 0 to 8
        ' exist, but only 1 to 6 are read afterwards.
        Dim vwus(8) As Boolean

        Dim PosEnde, FWert As Short
        Dim LPzahl As Single
        Dim ber(5), ber1(5) As String, Innen As Short
        Dim fNr() As Integer
        Dim X As Short
        Dim FName As String = "Preise.dat"

        If Not Exists(FName) Then
        Else
            'Spielart ermitteln
            ' sofern nicht in neuer Datei vorhanden
            fNummer = FreeFile()
            ' Record 1 of Datum.dat is read with DatumTyp's length as the record length, so the
            ' structure must match the file layout.
            FileOpen(fNummer, "Datum.dat", OpenMode.Random, , , Len(Datum))
            FileGet(fNummer, Datum, 1)
            ReDim fNr(0)
            fNr(0) = fNummer
            FileClose(fNr)

            ' ber(i) holds the SpArt game type for class i+1 and ber1(i) the SpArtE one;
            ' Spielgroup selects which set a price record is checked against.
            ber(0) = Datum.SpArt_0
            ber(1) = Datum.SpArt_1
            ber(2) = Datum.SpArt_2
            ber(3) = Datum.SpArt_3
            ber(4) = Datum.SpArt_4
            ber(5) = Datum.SpArt_5

            ber1(0) = Datum.SpArtE_0
            ber1(1) = Datum.SpArtE_1
            ber1(2) = Datum.SpArtE_2
            ber1(3) = Datum.SpArtE_3
            ber1(4) = Datum.SpArtE_4
            ber1(5) = Datum.SpArtE_5
            ' file kopieren und hier weiter

            Tod("Pr.dat")
            ' Output file; kept records are written to consecutive record numbers through Zlr,
            ' starting at 1.
            fNummerPr = FreeFile()
            FileOpen(fNummerPr, "Pr.dat", OpenMode.Random, , , Len(Preis))
            fNummer = FreeFile()
            FileOpen(fNummer, "Preise.dat", OpenMode.Random, , , Len(Preis))
            ' Record count is file length divided by record length, e.g. 10 records of the
            ' PreisTyp length give Lgn = 10.
            Lgn = LOF(fNummer) / Len(Preis)

            For Anz = 1 To Lgn
                FileGet(fNummer, Preis, Anz)
                Gültig = True
                WP_fehlt = True
                Array.Clear(vwus, 0, vwus.Length)
                ' NettoKlassen is read as a comma-separated list of class numbers. Only numbers
                ' followed by a comma are taken: "1,3," marks classes 1 and 3, while "1,3" marks
                ' only class 1.
                Lpz = LeerString(Preis.NettoKlassen)
                If Lpz <> "" Then
                    Innen = 1
                    Sfg1 = ""
                    LPzahl = 0.0
                    Do
                        PosEnde = InStr(Innen, Lpz, ",")
                        If PosEnde = 0 Or Len(Lpz) = 0 Then Exit Do
                        ' A value outside 0 to 8 makes the vwus index raise an exception, so the
                        ' list must hold only those numbers.
                        FWert = Val(Mid$(Lpz, Innen, PosEnde - Innen))
                        vwus(FWert) = True
                        Innen = PosEnde + 1
                    Loop

                    ' Classes whose game type is empty are skipped. The record stays valid only if
                    ' every other marked class has the same type as the first, e.g. classes 1 and
                    ' 3 typed "S" and "S" pass, "S" and "V" fail.
                    For p = 1 To 6
                        If vwus(p) Then
                            WP = IIf(Preis.Spielgroup = 0, ber(p - 1), ber1(p - 1))
                            If WP <> "" Then
                                If WP_fehlt Then
                                    WP_fehlt = False
                                    WPerster = WP
                                Else
                                    If WP <> WPerster Then
                                        Gültig = False
                                    End If
                                End If

                            End If
                        End If
                    Next p
                Else
                    ' Without a class list, Spielgroup 1 checks the ber set and 2 the ber1 set;
                    ' any other Spielgroup leaves the record valid.
                    If Preis.Spielgroup = 1 Then
                        ' X ends at the first empty entry, or at 6 if none is empty, so only the
                        ' leading non-empty types are compared. With "S","S","" X becomes 2 and
                        ' only ber(1) is compared to ber(0).
                        For X = 0 To 5
                            If ber(X) = "" Then Exit For
                        Next X
                        WPerster = ber(0)
                        For p = 1 To X - 1
                            If ber(p) <> WPerster Then Gültig = False
                        Next p
                    ElseIf Preis.Spielgroup = 2 Then
                        For X = 0 To 5
                            If ber1(X) = "" Then Exit For
                        Next X
                        WPerster = ber1(0)
                        For p = 1 To X - 1
                            If ber1(p) <> WPerster Then Gültig = False
                        Next p
                    End If
                End If
                ' Invalid records are skipped without leaving gaps, so Pr.dat stays densely
                ' numbered.
                If Gültig Then
                    Zlr = Zlr + 1
                    FilePut(fNummerPr, Preis, Zlr)
                End If
            Next Anz
            ' Both files are closed before Preise.dat is handled and Pr.dat is renamed, because
            ' the rename and deletion act on closed files.
            ReDim fNr(0)
            fNr(0) = fNummer
            FileClose(fNr)
            ReDim fNr(0)
            fNr(0) = fNummerPr
            FileClose(fNr)
            Tod("Preise.dat")
            ' With no kept record Pr.dat is deleted and the function keeps its default False.
            If Zlr > 0 Then
                Rename("Pr.dat", "Preise.dat")
                PrüfPreise = True
            Else
                Kill("Pr.dat")
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs the Stechen calculation that matches the tournament date, then either shows an
    ''' information message and stops, or opens FCSA.
    ''' </summary>
    Private Sub Mnu_CSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_CSA.Click
        Dim m, Titelm, MsgBoxStyle As String
        Dim MsgBoxResult As Long
        Dim MyStechen As New Stechen

        Dim fNummer As Integer
        fNummer = FreeFile()
        Dim TurnierNr As Short
        Dim Wo As Short
        Dim Turnierart As Short
        Dim Datum As DatumTyp

        FileOpen(fNummer, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(fNummer, Datum, 1)
        Dim fNr(0) As Integer
        fNr(0) = fNummer
        FileClose(fNr)

        ' Dates are compared as strings, which orders them correctly only for fixed-width
        ' year-month-day text like the thresholds. Select Case takes the first matching case, so
        ' each case covers the range from the previous threshold.
        Select Case Datum.Datum
            Case Is < "20120101" ' CSA Berechnung
                MyStechen.CSA_Berechnung(TurnierNr, Turnierart, True)
            Case Is < "20140101" ' CBA 2012
                MyStechen.CBA_Berechnung2012(TurnierNr, Turnierart, True)
            Case Else
                MyStechen.CBA_Berechnung2014(TurnierNr, Turnierart, True)
        End Select
        MyStechen = Nothing


        ' The earliest date band always stops with message 527. The later bands stop only when
        ' Turnierart is below their minimum: 10, then 15, then 10. For example, Turnierart 12 in
        ' the middle band shows message 529.
        Select Case Datum.Datum
            Case Is < "20070101"
                m = res("527")
                ' 64 is the MsgBox information style.
                MsgBoxStyle = 64
                Titelm = res("115")
                MsgBoxResult = MsgBox(m, MsgBoxStyle, Titelm)
                Exit Sub
            Case Is < "20080101" ' kleines CR
                If Turnierart < 10 Then
                    m = res("528") & " " & Turnierart.ToString & " " & res("92") & "."
                    MsgBoxStyle = 64
                    Titelm = res("115")
                    MsgBoxResult = MsgBox(m, MsgBoxStyle, Titelm)
                    Exit Sub
                End If
            Case Is < "20120101"
                If Turnierart < 15 Then
                    m = res("529") & " " & Turnierart.ToString & " " & res("92") & "."
                    MsgBoxStyle = 64
                    Titelm = res("115")
                    MsgBoxResult = MsgBox(m, MsgBoxStyle, Titelm)
                    Exit Sub
                End If
            Case Is >= "20120101"
                If Turnierart < 10 Then
                    m = res("530") & " " & Turnierart.ToString & " " & res("92") & "."
                    MsgBoxStyle = 64
                    Titelm = res("115")
                    MsgBoxResult = MsgBox(m, MsgBoxStyle, Titelm)
                    Exit Sub
                End If
        End Select
        ' The form is moved below the bottom of the primary screen while FCSA is shown modally,
        ' and its old Top is restored afterwards.
        Wo = Top
        Top = Screen.PrimaryScreen.Bounds.Height + 20
        FCSA.ShowDialog()
        Top = Wo
        ErstTimer = True
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' The list is rebuilt on every mouse press, before the drop-down opens.
    ''' </summary>
    Private Sub Combo1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboWertung.MouseDown
        Erstelle_Listliste()
    End Sub


    ''' <summary>
    ''' Reacts to a new scoring choice by setting the menu state, List3 labels, grid columns and
    ''' ComboClub, then re-running the evaluation when allowed.
    ''' </summary>
    Private Sub Combo1_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ComboWertung.SelectedIndexChanged

        Dim Datum As DatumTyp, Hgl As Short

        Dim LeistName As Object
        Dim Leistung As Boolean
        ' Six labels from res("167") with suffixes A to F, plus a seventh "Pro" entry.
        LeistName = New Object() {res("167") & " A", res("167") & " B", res("167") & " C", res("167") & " D", res("167") & " E", res("167") & " F", "Pro"}
        ' Uses file number 1 instead of FreeFile, so number 1 must not already be open.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        Dim fNr(0) As Integer
        fNr(0) = 1
        FileClose(fNr)
        '=======================Turnierart als erstes behandeln und entsprechende Menüpunkte sichern========================
        Select Case Datum.Turnierart
            ' Turnierart 0 enables CSA, and 1, 2, 6 and 8 enable it only for combo index 1. Mnu_31
            ' and Mnu_32 are only ever disabled here.
            Case 0
                Mnu_31.Enabled = False
                Mnu_CSA.Enabled = True
            Case 1, 2, 6, 8
                Mnu_CSA.Enabled = IIf(ComboWertung.SelectedIndex = 1, True, False)
            Case Else
                Mnu_32.Enabled = False
                Mnu_CSA.Enabled = False
        End Select
        ' These checks come after the Select and override it: CSA = -1000 or a 9-hole tournament
        ' disables the menu, and the date threshold hides it.
        If Datum.CSA = -1000 Then Mnu_CSA.Enabled = False
        If Datum._9Lochturnier Then Mnu_CSA.Enabled = False
        If Datum.Datum >= "20160101" Then Mnu_CSA.Visible = False
        If ComboWertung.SelectedIndex = 1 Then 'Vierer
            ' List3 must already hold seven items. The "Pro" item repeats the class A game type.
            List3.Items(0) = LeistName(0) & " (" & Datum.SpArtE_0 & ")"
            List3.Items(1) = LeistName(1) & " (" & Datum.SpArtE_1 & ")"
            List3.Items(2) = LeistName(2) & " (" & Datum.SpArtE_2 & ")"
            List3.Items(3) = LeistName(3) & " (" & Datum.SpArtE_3 & ")"
            List3.Items(4) = LeistName(4) & " (" & Datum.SpArtE_4 & ")"
            List3.Items(5) = LeistName(5) & " (" & Datum.SpArtE_5 & ")"
            List3.Items(6) = LeistName(6) & " (" & Datum.SpArtE_0 & ")"
        Else
            List3.Items(0) = LeistName(0) & " (" & Datum.SpArt_0 & ")"
            List3.Items(1) = LeistName(1) & " (" & Datum.SpArt_1 & ")"
            List3.Items(2) = LeistName(2) & " (" & Datum.SpArt_2 & ")"
            List3.Items(3) = LeistName(3) & " (" & Datum.SpArt_3 & ")"
            List3.Items(4) = LeistName(4) & " (" & Datum.SpArt_4 & ")"
            List3.Items(5) = LeistName(5) & " (" & Datum.SpArt_5 & ")"
            List3.Items(6) = LeistName(6) & " (" & Datum.SpArt_0 & ")"
        End If
        List3.Refresh()

        ' Copies every item except the last "Pro" one into List3Items.
        For Hgl = 0 To List3.Items.Count - 2
            List3Items(Hgl) = List3.Items(Hgl).ToString
        Next
        ' An empty a means the German CR-compensation team layout, which needs a = res("187"), is
        ' not chosen from here.
        NeueGridzeile("", Datum, Grid1)
        Grid2.ColumnCount = Grid1.ColumnCount

        ' ErsterStart is saved in Leistung and held True while ComboClub is reset, then restored.
        ' During initialisation the method returns early and ErsterStart stays True.
        Leistung = ErsterStart
        ErsterStart = True
        Select Case Datum.Turnierart
            Case 0
                With ComboClub
                    .SelectedIndex = 0
                    .Enabled = True
                End With
            Case 1, 2, 6, 8
                If ComboWertung.SelectedIndex = 1 Then 'einzelscore Vierer
                    ComboClub.Enabled = True
                Else
                    With ComboClub
                        .SelectedIndex = 0
                        .Enabled = False
                    End With
                End If
            Case Else
                With ComboClub
                    .SelectedIndex = 0
                    .Enabled = False
                End With
        End Select
        If IsInitializing Then Exit Sub
        ErsterStart = Leistung
        ' The grid is emptied and re-evaluated only if ErsterStart was False and no printing is
        ' active.
        If Not ErsterStart And Not DruckerAktiv Then

            Cursor.Current = Cursors.WaitCursor
            With Grid1
                .RowCount = 0
                .Refresh()
            End With
            Call Spielauswertung("")
        End If
        ErstTimer = True
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Builds the column specification in the current language and hands it to ErstelleDgv. Each
    ''' entry is a number and text joined by '#' and ends with a comma.
    ''' </summary>
    Sub NeueGridzeile(ByVal a As String, ByVal Tage As DatumTyp, ByVal Gitter As DataGridView)
        Dim DGBNr, Zw2, Zeilenbreite As String

        If Sprache = "D" Then
            Zeilenbreite = _
                "55#Platz4,270#Spieler1,250#Club1,100#SpV4,100#TSpV4,100#Brutto4,100#Netto4,400#4,"
            If Tage.vw Or Tage.CrAusgleich > 0 Then
                Zw2 = "55#Platz4,270#Spieler1,250#Club1,100#StV/SpV4,100#Brutto4,100#Netto4,100#Gew/StV4,400#4,"
            Else
                Zw2 = "55#Platz4,270#Spieler1,250#Club1,100#StV4,100#SpV4,100#Brutto4,100#Netto4,400#4,"
            End If
            If Tage.CrAusgleich > 0 And a = res("187") Then
                DGBNr = "55#Platz4,200#Mannschaft1,300#Spieler1,100#StV4,100#SpV4,110#4,110#CR-Ausgl.4,"
            Else
                DGBNr = "55#Platz4,200#Mannschaft1,300#Spieler1,100#StV4,100#SpV4,110#4,110#Gesamt4,"
            End If
        Else
            Zeilenbreite = _
                "55#Rank4,270#Player1,250 #Club1,100#PHcp4,100#RHcp4,100#Gross4,100#Net4,400#4,"
            If Tage.vw Or Tage.CrAusgleich > 0 Then
                Zw2 = "55#Rank4,270#Player1,250#Club1,100#EHcp/PHcp4,100#Gross4,100#Net4,100#CPts/EHcp4,400#4,"
            Else
                Zw2 = "55#Rank4,270#Player1,250#Club1,100#EHcp4,100#PHcp4,100#Gross4,100#Net4,400#4,"
            End If
            If Tage.CrAusgleich > 0 Then
                DGBNr = "55#Rank4,200#Team1,300#Player1,100#EHcp4,100#PHcp4,110#4,110#CR-compens.4,"
            Else
                DGBNr = "55#Rank4,200#Team1,300#Player1,100#EHcp4,100#PHcp4,110#4,110#Total4,"
            End If
        End If
        ' Combo index 0 always uses the basic layout. Other indexes keep the Zw2 layout only for
        ' Turnierart 0, 1, 2, 6 or 8.
        If ComboWertung.SelectedIndex = 0 Then
            Zw2 = Zeilenbreite
        Else
            Select Case Tage.Turnierart
                Case 0, 1, 2, 6, 8
                Case Else
                    Zw2 = Zeilenbreite
            End Select
        End If
        ' A team tournament with gender index 0 overrides both layouts with the team layout.
        If Tage.Mannschaft And ComboGeschlecht.SelectedIndex = 0 Then
            Zw2 = DGBNr
        End If
        ' The grid is stretched to end 6 pixels left of ComboGeschlecht.
        Gitter.Width = ComboGeschlecht.Left - Gitter.Left - 6
        ErstelleDgv(CType(Gitter, DataGridView), Gitter.Width, Zw2, False)
        Dim b As String = Gitter.Name
        With Gitter
            .Columns(0).DefaultCellStyle.BackColor = SystemColors.GradientActiveCaption
            .Columns(0).DefaultCellStyle.ForeColor = SystemColors.WindowText
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' After the layout is built the column count is forced to 12, adding or dropping
            ' columns beyond those in the specification.
            .ColumnCount = 12
        End With
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked

        Toolbar1.Refresh()
        ' The clicked item's Tag picks the action; any Tag other than 1, 2 or 3 does nothing.
        Select Case e.ClickedItem.Tag
            Case 1
                Einzelscore()
            Case 2
                ViererDruck()
            Case 3
                SiegerDruck()
        End Select
        Toolbar1.Focus()
    End Sub

    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid1.CellClick
        ' Header clicks have row index -1 and are ignored; otherwise the whole row is selected.
        If e.RowIndex > -1 Then
            Grid1.Rows(e.RowIndex).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the single score unless the tournament is result-only or the team view with gender
    ''' index 0 is shown. The event arguments are not read.
    ''' </summary>
    Private Sub Grid1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
    Handles Grid1.CellDoubleClick
        Dim Spe As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Spe))
        FileGet(1, Spe, 1)
        Dim fNr(0) As Integer
        fNr(0) = 1
        FileClose(fNr)
        If Spe.Resultonly Then
            Exit Sub
        End If
        If Spe.Mannschaft And ComboGeschlecht.SelectedIndex = 0 Then
            Exit Sub
        End If
        Einzelscore()
        Grid1.Focus()
        ErstTimer = True
        Timer1.Start()

    End Sub

    Private Sub Popup_mnu1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Popup_mnu1.Click
        ' Passing Nothing for e works because the double-click handler never reads it.
        Grid1_CellDoubleClick(sender, Nothing)
    End Sub

    ' The right mouse button on a row opens the popup menu for that row. The drop-down of the
    ' hidden Popup_mnu has no visible owner and Mono can't paint it, so a context menu of its own
    ' offers Popup_mnu1's command (its text through res(); Popup_mnu1 keeps the Designer's German).
    Private Popup As ContextMenuStrip
    ''' <summary>
    ''' Moves the current cell to column 1 of the clicked row before the menu appears. The menu is
    ''' built on first use and then reused.
    ''' </summary>
    Private Sub Grid1_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseClick
        If e.Button = MouseButtons.Right And e.RowIndex > -1 Then
            Grid1.CurrentCell = Grid1(1, e.RowIndex)
            If Popup Is Nothing Then Popup = New ContextMenuStrip : Popup.Items.Add(res("3550"), Nothing, AddressOf Popup_mnu1_Click)
            Popup.Show(Cursor.Position)
        End If
    End Sub


End Class
