' Builds tournament handicap entries from teams stored in TeamFile.dat, and resets player field
' colours on a timer tick. Initialisiere_Team reads the tournament settings record from Datum.dat,
' then walks every fixed-length team record, resolves each member's name and points through
' NameVonNr, and has TeamHcp2001 compute team handicap values. For each team that passes, it
' appends one value to the shared TurnierStamm list, with Sex set to 2, and increments the shared
' Turnierspielerzahl counter. Tournament types 1, 2, 6 and 8 sum per-player values that include
' each player's partners, while all other types take the value computed for the last player slot.
' Timer1_Tick is a one-shot handler that restores the default background of the six TSpieler
' controls.
Partial Friend Class FKlasse
	Inherits System.Windows.Forms.Form
	Sub Initialisiere_Team()
        Dim hilfsteamnr As Short
        Dim hilfsname As String
        Dim namevorhanden As Boolean
        Dim textausgabe As String
        Dim i As Short
        Dim z As Short
        Dim v As Short
        Dim anz As Short
        Dim spRang As Short
        Dim dra2 As Short
        Dim spnr() As Short
        Dim spname() As String
        Dim ges_punkte() As Single
        Dim einzel_punkte() As Single
        Dim alle_punkte() As Single
        Dim turnierTeamNr() As Short
        Dim turnierTeamNr_gemerkt() As Integer
        Dim anzSpieleZumBezahlen As Short
        Dim spnrbez() As Short
        Dim hcp_liste() As String
        Dim hcp_spname() As String
        Dim hcp_abstufung() As Short
        Dim hcp_gemerkt() As Short
        Dim heinzel_punkte() As Single
        Dim Dummyboolean As Boolean
        Dim Datum As DatumTyp
        Dim Team As TeamNeutyp
        Dim FolgeNr As Short
        Dim b As Short
        Dim TeamDateiName As String
        Dim turnierspieler As Short
        Dim tm As Short
        Dim tt As Short
        Dim uu As Short

        b = FreeFile()

        TeamDateiName = "TeamFile.dat"
        ' Without a team file the routine returns before touching the shared tournament lists.
        If Not Exists(TeamDateiName) Then Exit Sub
        FileOpen(2, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(2, Datum, 1)
        FileClose(2)
            FileOpen(2, "TeamFile.dat", OpenMode.Random, , , Len(Team))
            ' The record count is the file length divided by the record length, so a 600-byte file
            ' of 120-byte records gives 5 teams.
            anz = CShort(LOF(2) / Len(Team))
            For FolgeNr = 1 To anz
                FileGet(2, Team, FolgeNr)
                hilfsteamnr = Team.TeamNr
                turnierspieler = 0
                ' Arrays are reset for each team; an upper bound of 3 gives four slots, indices 0
                ' to 3.
                ReDim ges_punkte(3)
                ReDim einzel_punkte(3)
                ReDim hcp_abstufung(3)
                ReDim hcp_gemerkt(3)
                ReDim hcp_spname(3)
                ReDim spnrbez(3)
                ReDim alle_punkte(3)
                ReDim hcp_liste(3)
                ReDim spnr(3)
                ReDim turnierTeamNr(3)
                ReDim spname(3)
                For i = 0 To Datum.Teilnehmer - 1
                    ' A zero player number ends the team, so turnierspieler counts only the
                    ' leading non-zero entries.
                    If Team.SpNr(i) = 0 Then Exit For
                    turnierspieler = turnierspieler + 1
                    spnr(turnierspieler - 1) = Team.SpNr(i)
                    spname(turnierspieler - 1) = NameVonNr(spnr(turnierspieler - 1), hilfsname,
                                ges_punkte(turnierspieler - 1), hcp_abstufung(turnierspieler - 1), False,
                                hcp_gemerkt(turnierspieler - 1), True)
                Next i
                ReDim heinzel_punkte(3)
                For z = 0 To turnierspieler - 1
                    Select Case Datum.Turnierart
                        Case 1, 2, 6, 8
                            textausgabe = NameVonNr(spnr(z), hilfsname, ges_punkte(0), hcp_abstufung(0), namevorhanden, hcp_gemerkt(0), True)
                            ' tt comes back as the last index filled in turnierTeamNr_gemerkt,
                            ' with -1 meaning no partners.
                            holeTeampartner(tt, spnr(z), turnierTeamNr_gemerkt, 2)
                            turnierTeamNr(0) = spnr(z)
                            ' After this loop v equals tt+1, so v+1 passed below is the player
                            ' plus all partners, for example 3 when tt is 1.
                            For v = 0 To tt
                                turnierTeamNr(v + 1) = turnierTeamNr_gemerkt(v)
                                textausgabe = NameVonNr(turnierTeamNr_gemerkt(v), hilfsname, ges_punkte(v + 1), hcp_abstufung(v + 1), False, hcp_gemerkt(v + 1), True)
                            Next v

                            Dummyboolean = False
                            alle_punkte(z) = TeamHcp2001(Dummyboolean, v + 1, turnierTeamNr, ges_punkte, einzel_punkte,
                                                 z, hcp_abstufung, hcp_gemerkt, hcp_spname(z), spnrbez(z), spRang, anzSpieleZumBezahlen,
                                                 False, False, False)
                            ' Jumping to Skip_Team drops the whole team, including values already
                            ' gathered for earlier players.
                            If Not Dummyboolean Or tt = -1 Then GoTo Skip_Team
                            ' -100 from TeamHcp2001 is treated as no value and counted as 0.
                            heinzel_punkte(z) = CSng(IIf(einzel_punkte(z) = -100, 0, einzel_punkte(0)))
                        Case Else
                            If dra2 = 0 Then
                                alle_punkte(z) = TeamHcp2001(Dummyboolean, turnierspieler, turnierTeamNr, ges_punkte, einzel_punkte,
                                                     z, hcp_abstufung, hcp_gemerkt, hcp_spname(z), spnrbez(z), spRang, anzSpieleZumBezahlen,
                                                     False, False, False)
                                If Not Dummyboolean Then GoTo Skip_Team
                            End If
                            ' Only the slot at index Teilnehmer-1 adds an entry, so a team gets
                            ' one entry only when it fills every player position.
                            If z = Datum.Teilnehmer - 1 Then
                                Turnierspielerzahl = Turnierspielerzahl + 1
                                ReDim Preserve TurnierStamm(Turnierspielerzahl)
                                ReDim Preserve Sex(Turnierspielerzahl)
                                TurnierStamm(Turnierspielerzahl) = CSng(IIf(alle_punkte(z) = -100, 0, alle_punkte(z)))
                                Sex(Turnierspielerzahl) = 2
                            End If
                    End Select
                Next z
                ' For partner-based types one entry is appended per team, holding the sum of the
                ' per-player values.
                Select Case Datum.Turnierart
                    Case 1, 2, 6, 8
                        Turnierspielerzahl = Turnierspielerzahl + 1
                        ReDim Preserve TurnierStamm(Turnierspielerzahl)
                        ReDim Preserve Sex(Turnierspielerzahl)
                        For z = 0 To turnierspieler - 1
                            TurnierStamm(Turnierspielerzahl) = TurnierStamm(Turnierspielerzahl) + heinzel_punkte(z)
                            Sex(Turnierspielerzahl) = 2
                        Next z
                End Select
Skip_Team:
            Next FolgeNr
            FileClose(2)
            Exit Sub
    End Sub
    Private Sub Check1_CheckedChanged(ByVal eventSender As _
System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckedChanged
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As _
System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		
		' The timer is stopped first so the colour reset runs once for each start.
		Timer1.Stop()
		Dim z As Integer
        For z = 0 To 5
            TSpieler(z).BackColor = System.Drawing.SystemColors.Window
        Next z
	End Sub
End Class
