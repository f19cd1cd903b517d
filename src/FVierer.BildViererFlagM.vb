' Turns per-team scores into ranked entries, one per player slot, appended to the shared
' M_Mannschaften array, and re-runs the evaluation whenever the club, gender or class selection
' changes. BildViererFlagM reads the tournament settings from record 1 of Datum.dat and orders the
' teams with Sortiere1 by rank points. It then writes each team member's entry with formatted
' gross and net results. ViererDruck asks for print options and repeats Spielauswertung the
' requested number of times while FlagP is 1. The ErsterStart and DruckerAktiv flags stop the
' selection handlers from re-evaluating before the first activation or during printing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class FVierer
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked at the start of the club and class change handlers, so selection changes raised
    ''' while it is True start no evaluation.
    ''' </summary>
    Private Shared IsInitializing As Boolean
	''' <summary>
	''' While True, the club, gender and class handlers neither clear the grid nor re-evaluate.
	''' </summary>
	Dim DruckerAktiv As Boolean

    ''' <summary>
    ''' Arrays arrive indexed by team number, with Laufalt listing team numbers at positions 1 to
    ''' Anzahl, and SpNr, SpHandi and ProAm indexed as (player slot, team). Entries are appended
    ''' after M_Anzahl, so M_Anzahl must already hold the count of entries present.
    ''' </summary>
    Private Sub BildViererFlagM(ByRef a As String, ByRef SO As String, ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef AK() As Short, ByRef SpNr(,) As Short, ByRef SpHandi(,) As Single, ByRef TeamHandi() As Single, ByVal ErgebnisNetto() As Single, ByVal Ergebnisbrutto() As Single, ByRef RangPkt() As Short, ByRef Nummer() As Short, ByRef ProAm(,) As Short)
        Dim Datum As DatumTyp
        Dim c, Name_Renamed, Brutto, Netto As String
        Dim BruttoZ, NettoZ As String
        Dim Kurz As String
        Dim Handicap, Vx As Short
        Dim S As Boolean
        Dim Index As Short
        Dim HCP, HCP_Saved As Single
        Dim Zeile As String
        Dim Rangor() As Short
        Dim i As Short
        Dim j As Integer
        Dim Spieler As Short

        Dim Ausgabe As Boolean

        Ausgabe = True
        Index = -1

        j = FreeFile()
        ' The record length is the size of DatumTyp, so the file's layout must match that
        ' structure for record 1 to read correctly.
        FileOpen(j, "Datum.dat", OpenMode.Random, , , Len(Datum))

        FileGet(j, Datum, 1)
        FileClose(j)

        ' For a nine-hole event with SpArt S, the net text also shows the net score plus 18, e.g.
        ' net 36 becomes "36 (54)".
        If Datum._9Lochturnier And SpArt = "S" Then
            Handicap = 18
        End If

        ReDim Rangor(Anzahl)

        ' Kor 1 sorts ascending on RangPkt, so Rangor(1) is the team with the lowest rank points;
        ' values below -99 are pushed to the end by Sortiere1.
        Sortiere1(1, Anzahl, Laufalt, RangPkt, Rangor, 1)

        For i = 1 To Anzahl
            Vx = Vx + 1
            ' Status 2, 3 and 1 replace both results with a text marker; any other status shows
            ' the numbers.
            Select Case Status(Rangor(i))
                Case 2

                    Brutto = "DQ"
                    Netto = "DQ"
                Case 3

                    Brutto = res("510")
                    Netto = res("510")
                Case 1
                    Brutto = "NR"
                    Netto = "NR"

                Case Else

                    ' These tournament types force one decimal, e.g. 71 becomes "71.0" with the
                    ' current culture's separator; other types use the default conversion.
                    If (Datum.Turnierart = 7 And Datum.ScrTeamHcpKomma) Or (Datum.Turnierart = 3 And SpArt = "Z") Or (Datum.Turnierart = 5 And SpArt = "Z") Then
                        '7=chapmanpaarung,5=stableford 4=2Vier 3=4er Scramble 2=Zweier
                        Netto = String.Format("{0:0.0}", ErgebnisNetto(Rangor(i)))
                    Else
                        Netto = ErgebnisNetto(Rangor(i)).ToString()
                    End If
                    If Handicap > 0 Then
                        Netto = Netto & " (" & (ErgebnisNetto(Rangor(i)) + 18).ToString() & ")"
                    End If

                    Brutto = Ergebnisbrutto(Rangor(i)).ToString()

            End Select

            Name_Renamed = ""
            c = ""
            Zeile = ""
            ' HCP is the team handicap used for the Z5 column of every slot of this team.
            HCP = TeamHandi(Rangor(i))

            ' An entry is written for each of the Teilnehmer slots even when the slot is empty, so
            ' every team adds the same number of entries.
            For Spieler = 0 To CShort(Datum.Teilnehmer - 1)

                Index += 1


                M_Anzahl = M_Anzahl + 1

                ' Growing by one with Preserve keeps entries already written, including those from
                ' earlier calls.
                ReDim Preserve M_Mannschaften(M_Anzahl)

                With M_Mannschaften(M_Anzahl)
                    .Wertung = "E"
                    Dim kk As ListViewItem
                    ' The selected gender text must match an item's text in LV_Geschlecht, and
                    ' that item's ImageKey must be numeric because it becomes Nr.
                    kk = LV_Geschlecht.FindItemWithText(Me.ComboGeschlecht.Items(Me.ComboGeschlecht.SelectedIndex).ToString, False, 0, False)

                    .Nr = CInt(kk.ImageKey)
                    ' Rang is the position in sorted order, so teams with equal rank points still
                    ' get distinct consecutive ranks.
                    .Rang = CShort(i.ToString)
                    .ViererNr = Nummer(Rangor(i))


                    .Klasse = VB.Left(a, 1)

                    ' A player number of 0 or less marks an empty slot, which the Else branch
                    ' fills with placeholders.
                    If SpNr(Spieler, Rangor(i)) > 0 Then

                        ' NameVonNr sets S through ByRef; when S is True the handicap column shows
                        ' Pro instead of a number.
                        .Z1 = NameVonNr(SpNr(Spieler, Rangor(i)), Kurz, 0, 0, S, 0, True)

                        If S Then
                            M_Mannschaften(M_Anzahl).Z4 = "Pro"
                        Else
                            .Z4 = SHandi(SpHandi(Spieler, Rangor(i)), False, False)
                            ' HCP_Saved carries the team handicap to empty slots that follow; it
                            ' is only updated for non-pro players, so after a pro it keeps the
                            ' value from an earlier player.
                            HCP_Saved = HCP
                        End If

                        'Chapmann
                        If Datum.Turnierart = 6 Or Datum.Turnierart = 1 Or Datum.Turnierart = 8 Then
                            ' Types 6, 1 and 8 show the player's own ProAm value, the
                            ' scramble-style cases show the team handicap through SStamm, and all
                            ' others through SHandi.
                            .Z5 = SHandi(ProAm(Spieler, Rangor(i)), False, False)

                        ElseIf (Datum.Turnierart = 3 And SpArt = "Z") Or (Datum.Turnierart = 7 And Datum.ScrTeamHcpKomma) Then
                            .Z5 = SStamm(HCP, False)
                        Else
                            .Z5 = SHandi(TeamHandi(Rangor(i)), False, False)
                        End If
                        BruttoZ = Brutto
                        NettoZ = Netto

                        ' For a team whose AK is above 0, res(1169) replaces the net text when a
                        ' equals res("187"), otherwise the gross text.
                        If AK(Rangor(i)) > 0 Then
                            If a = res("187") Then
                                NettoZ = res(1169)
                            Else
                                BruttoZ = res(1169)

                            End If

                        End If
                    Else
                        M_Mannschaften(M_Anzahl).Z1 = "---"
                        M_Mannschaften(M_Anzahl).Z4 = "---"


                        ' Types 1, 6 and 8, which show per-player values, get "---" here; other
                        ' types repeat the saved team handicap on the empty slot.
                        Select Case Datum.Turnierart

                            Case 1, 6, 8
                                M_Mannschaften(M_Anzahl).Z5 = "---"
                            Case Else


                                If (Datum.Turnierart = 3 And SpArt = "Z") Or (Datum.Turnierart = 7 And Datum.ScrTeamHcpKomma) Then
                                    .Z5 = SStamm(HCP_Saved, False)
                                Else
                                    .Z5 = SHandi(HCP_Saved, False, False)
                                End If

                        End Select

                        BruttoZ = Brutto
                        NettoZ = Netto

                        If AK(Rangor(i)) > 0 Then

                            If a = res("187") Then
                                M_Mannschaften(M_Anzahl).Z5 = res(1169)
                            Else
                                BruttoZ = res(1169)
                            End If

                        End If

                    End If

                    'Wenn Brutto und Netto Wertung dann Nettoergebnis eintragen sonst Bruttoergebnis
                    If a = res("188") Then
                        .Z6 = NettoZ
                    Else
                        .Z6 = BruttoZ
                    End If
                End With

            Next Spieler
        Next i

    End Sub

    ''' <summary>
    ''' Fills Laufneu at positions Anzahl1 to Anzahl2 with the items of Laufalt ordered by their
    ''' Gerangte key, ascending for Kor 1 and descending for Kor -1, by repeatedly picking the
    ''' smallest remaining key times Kor. Example with Kor 1, Laufalt 1, 2, 3 and keys 5, -100, 2:
    ''' -100 becomes 1000, so Laufneu is 3, 1, 2.
    ''' </summary>
    Public Sub Sortiere1(ByRef Anzahl1 As Short, ByRef Anzahl2 As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Short, ByRef Laufneu() As Short, ByRef Kor As Short)
        ' Rangfolge sortieren mit Laufzeiger
        Dim j, i As Short
        Dim Merke As Short
        Dim Min As Short
        Dim ungefragt() As Short
        ' max starts at 0 and becomes the largest item number in the range, so ungefragt can be
        ' indexed by every item.
        Dim max As Short

        For i = Anzahl1 To Anzahl2
            If Laufalt(i) > max Then max = Laufalt(i)
        Next
        ReDim ungefragt(max)
        For i = Anzahl1 To Anzahl2
            ' Only for Kor 1, keys below -99 are moved behind normal keys: -100 maps to 1000 and
            ' any lower value to 2000, so those items come last, -100 items before the rest.
            If Kor = 1 And Gerangte(Laufalt(i)) < -99 Then
                If Gerangte(Laufalt(i)) = -100 Then '-100 wurde beim letzendlichen Festsetzen der Startreihenfolge vergeben
                    ungefragt(Laufalt(i)) = 1000
                Else
                    ungefragt(Laufalt(i)) = 2000
                End If

            Else
                ungefragt(Laufalt(i)) = Gerangte(Laufalt(i))

            End If
        Next
        For i = Anzahl1 To Anzahl2
            Merke = i
            ' The search starts from the item at position i; only a strictly smaller key replaces
            ' the candidate, so ties keep the earlier one.
            Min = ungefragt(Laufalt(i))
            For j = Anzahl1 To Anzahl2
                If i <> j Then
                    If ungefragt(Laufalt(j)) * Kor < Min * Kor Then
                        Min = ungefragt(Laufalt(j))
                        Merke = j
                    End If
                End If
            Next
            Laufneu(i) = Laufalt(Merke)
            ' Setting the chosen item to 9999 times Kor removes it from later searches, which
            ' needs all real keys to stay below 9999 in magnitude.
            ungefragt(Laufalt(Merke)) = 9999 * Kor
        Next

    End Sub

    ''' <summary>
    ''' Unless FragNach returns False, runs the evaluation Anz times with FlagP at 1, then restores
    ''' the cursor, shows the form and restarts Timer1 with ErstTimer set.
    ''' </summary>
    Public Sub ViererDruck()
        Dim NochmalsDrucken, _Abbruch, Mannschaft As Boolean
        Dim Anz, Datei As Short
        Dim Datum As DatumTyp
        Anz = 1
        Mannschaft = False
        _Abbruch = False
        Datei = FreeFile()
        'Ermitteln ob Einzel oder Mannschaftsmeisterschaft

        FileOpen(Datei, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(Datei, Datum, 1)
        FileClose(Datei)

        ' Mannschaft tells FragNach whether this is a team championship.
        If Datum.Mannschaft = True Then Mannschaft = True
        If Not FragNach(False, Me, (res("535")), NochmalsDrucken, Anz, _Abbruch, False, Mannschaft, False) Then
            Exit Sub
        End If
        Erstelle_Listliste()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FlagP = 1

        With FStart
            .TopMost = False
            .Refresh()
        End With

        For Nummer As Short = 1 To Anz
            Spielauswertung("")
        Next

        FlagP = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Show()
        ErstTimer = True
        Timer1.Start()

    End Sub
    Private Sub ComboClub_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboClub.MouseDown
        Erstelle_Listliste()
    End Sub
	Private Sub ComboClub_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboClub.SelectedIndexChanged
		If IsInitializing Then Exit Sub
		' Re-evaluation is skipped before the first activation, which runs it itself, and while
		' printing.
		If Not ErsterStart And Not DruckerAktiv Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			With Grid1
				.RowCount = 0
				.Refresh()
			End With
			Spielauswertung("")
		End If
		
	End Sub
	Private Sub ComboGeschlecht_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboGeschlecht.MouseUp
        Erstelle_Listliste()
    End Sub
    Private Sub ComboGeschlecht_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboGeschlecht.SelectedIndexChanged
        ' Set on every change, even when the re-evaluation below is skipped.
        ErstTimer = True 'Kombinationsabfolge neu aufbauen 

        If Not DruckerAktiv Then
            ' FlagM allows re-evaluation even before the first activation.
            If Not ErsterStart Or FlagM Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                With Grid1
                    .RowCount = 0
                    .Refresh()
                End With
                Spielauswertung("")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The list is rebuilt both when the class drop-down opens and when it closes.
    ''' </summary>
    Private Sub ComboKlasse_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboKlasse.DropDown
        Erstelle_Listliste()
    End Sub
    Private Sub ComboKlasse_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboKlasse.DropDownClosed
        Erstelle_Listliste()
    End Sub
    Private Sub ComboKlasse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboKlasse.MouseDown

    End Sub
    Private Sub ComboKlasse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboKlasse.SelectedIndexChanged
        If IsInitializing Then Exit Sub

        If Not ErsterStart And Not DruckerAktiv Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            With Grid1
                .RowCount = 0
                .Refresh()
            End With
            ' The combo index is zero-based, so the first class passes 1.
            Reinige_Menü(ComboKlasse.SelectedIndex + 1) 'Rangfolgekennzeichen
            Spielauswertung()
          ' From here on, errors in the rest of this handler are ignored, including any raised by
          ' Erstelle_Listliste below.
          On Error Resume Next
           Grid1.Focus()
        End If
        Erstelle_Listliste()
    End Sub

	Private Sub FVierer_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		' The first activation runs the initial evaluation and then clears ErsterStart, which lets
		' the selection handlers re-evaluate from then on.
		If ErsterStart Then
			Me.Refresh()
			Spielauswertung("")
			ErsterStart = False
			Grid1.Focus()
		End If
		
		FStart.PrintCaption()
		ComboWertung.BringToFront()
		
	End Sub
	Private Sub FVierer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		' Escape (27) closes the form; a key code of 0 is marked handled so it goes no further.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
		
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub FVierer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		F_Load()
	End Sub
End Class
