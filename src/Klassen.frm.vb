Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class FKlasse
	Inherits System.Windows.Forms.Form

	Private ReadOnly KlasseNormalFont As New Font("MS Sans Serif", 8.25)
	Private ReadOnly KlasseFettFont As New Font("MS Sans Serif", 8.25, FontStyle.Bold)

	Private Sub FKlasse_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim k As Short
		'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
		Dim m(5) As String
		Dim Datum As DatumTyp
        Dim z As Short
        Dim Newms_ As Boolean
        Dim Netto As Short
        Dim j As Short
        Dim NurEineKlasse As Boolean

        ' IU and IO are read at index k + 1 for up to six classes, so they need the upper bound 6,
        ' which is KlassenzahlMax.
        KlassenzahlMax = 6
		ReDim IU(KlassenzahlMax)
		ReDim IO(KlassenzahlMax)

		'... zentriert den Start-Dialog auf dem Bildschirm
		MODULE1.CenterF(Me, False)
		'... lädt Formulartexte in der gewählten Landessprache

		TabPage2.Text = MODULE1.res("164")

		_Frame1_0.Text = MODULE1.res("167") & " A"
		_Frame1_1.Text = MODULE1.res("167") & " B"
		_Frame1_2.Text = MODULE1.res("167") & " C"
		_Frame1_3.Text = MODULE1.res("167") & " D"
		_Frame1_4.Text = MODULE1.res("167") & " E"
		_Frame1_5.Text = MODULE1.res("167") & " F"

		_Label5_0.Text = MODULE1.res("168")
		_Label5_1.Text = MODULE1.res("168")
		_Label5_2.Text = MODULE1.res("168")
		_Label5_3.Text = MODULE1.res("168")
		_Label5_4.Text = MODULE1.res("168")
		_Label5_5.Text = MODULE1.res("168")
		_Label1_0.Text = MODULE1.res("2115")
		_Label1_1.Text = MODULE1.res("2115")
		_Label1_2.Text = MODULE1.res("2115")
		_Label1_3.Text = MODULE1.res("2115")
		_Label1_4.Text = MODULE1.res("2115")
		_Label1_5.Text = MODULE1.res("2115")

		Check1.Text = MODULE1.res("169")
		Option1.Text = MODULE1.res("170")
		Option2.Text = MODULE1.res("171")
		Label2.Text = MODULE1.res("172")
		Label6.Text = MODULE1.res("175") '"Vorgabeklasse: Spieler über Handicap- Grenze"
		Command3.Text = MODULE1.res("176") '"Zurück"

		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_0.Caption was upgraded to _Klasse_0.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_0.Text = _Klasse_0.Text & " " & MODULE1.res("173") '"(bis…)"
		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_1.Caption was upgraded to _Klasse_1.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_1.Text = _Klasse_1.Text & " " & MODULE1.res("174") '"(ab…)"
		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_2.Caption was upgraded to _Klasse_2.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_2.Text = _Klasse_2.Text & " " & MODULE1.res("174") '"(ab…)"
		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_3.Caption was upgraded to _Klasse_3.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_3.Text = _Klasse_3.Text & " " & MODULE1.res("174") '"(ab…)"
		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_4.Caption was upgraded to _Klasse_4.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_4.Text = _Klasse_4.Text & " " & MODULE1.res("174") '"(ab…)"
		'UPGRADE_ITEM: Klasse property FKlasse._Klasse_5.Caption was upgraded to _Klasse_5.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		_Klasse_5.Text = _Klasse_5.Text & " " & MODULE1.res("174") '"(ab…)"


		'UPGRADE_ITEM: Befehlsschaltfläche command property FKlasse.Command8.Caption was upgraded to Command8.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		Command8.Text = MODULE1.res("20") '"Hilfe"
		'UPGRADE_ITEM: Befehlsschaltfläche command property FKlasse.Command1.Caption was upgraded to Command1.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		Command1.Text = MODULE1.res("108") '"Rechner..."
		'UPGRADE_ITEM: Befehlsschaltfläche command property FKlasse.Command2.Caption was upgraded to Command2.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5AC26FDA-076F-4084-B2EF-D2F493DA9C24"'
		Command2.Text = MODULE1.res("1") '"Schließen"

		'UnloadperCommand soll bei Rückkehr wieder auf False stehen
		UnloadperCommand = False

		SpeicherSperre = False

		'Eigenschaften-Kästchen sperren
		Sperre = True

		' forcieren, um Rechenweg aufzuzeigen:
		Comb1 = 0
		' These flags must be reset before Klassengrundwerte. With GanzeZahl False the load always
		' takes the default limits with tenths.
		GanzeZahl = False
		Doppelt = False
		Einzelwertung = False

		'Zuordnung:Name der ComboBox zum Namen eines ImageLists-Bildes
		Einser(0) = _Einser_0
		Einser(1) = _Einser_1
		Einser(2) = _Einser_2
		Einser(3) = _Einser_3
		Einser(4) = _Einser_4
		Einser(5) = _Einser_5
		Zehner(0) = _Zehner_0
		Zehner(1) = _Zehner_1
		Zehner(2) = _Zehner_2
		Zehner(3) = _Zehner_3
		Zehner(4) = _Zehner_4
		Zehner(5) = _Zehner_5
		SpArt(0) = _SpArt_0
		SpArt(1) = _SpArt_1
		SpArt(2) = _SpArt_2
		SpArt(3) = _SpArt_3
		SpArt(4) = _SpArt_4
		SpArt(5) = _SpArt_5
		TSpieler(0) = _TSpieler_0
		TSpieler(1) = _TSpieler_1
		TSpieler(2) = _TSpieler_2
		TSpieler(3) = _TSpieler_3
		TSpieler(4) = _TSpieler_4
		TSpieler(5) = _TSpieler_5
		Frame1(0) = _Frame1_0
		Frame1(1) = _Frame1_1
		Frame1(2) = _Frame1_2
		Frame1(3) = _Frame1_3
		Frame1(4) = _Frame1_4
		Frame1(5) = _Frame1_5
        Klasse(0) = _Klasse_0
        Klasse(1) = _Klasse_1
        Klasse(2) = _Klasse_2
        Klasse(3) = _Klasse_3
        Klasse(4) = _Klasse_4
        Klasse(5) = _Klasse_5
        Hcp(0) = _Hcp_0
		Hcp(1) = _Hcp_1
		Hcp(2) = _Hcp_2
		Hcp(3) = _Hcp_3
		Hcp(4) = _Hcp_4
		Hcp(5) = _Hcp_5

		' Tag holds the row index, so the shared handlers know which row raised the event.
		For k = 0 To 5
			With Einser(k)
				.Tag = k
				AddHandler .SelectedIndexChanged, AddressOf Einser_SelectedIndexChanged
			End With
			With Zehner(k)
				.Tag = k
                AddHandler .SelectedIndexChanged, AddressOf Zehner_SelectedIndexChanged
			End With

			With SpArt(k)
				.Tag = k
				AddHandler .SelectedIndexChanged, AddressOf SpArt_SelectedIndexChanged
			End With
			With Klasse(k)
				.Tag = k
				AddHandler .CheckedChanged, AddressOf Klasse_CheckedChanged
				AddHandler .MouseDown, AddressOf Klasse_MouseDown
			End With
		Next 

		For k = 0 To 5
			Einser(k).Tag = k
		Next 

		Dim nDatei As Long

        nDatei = FreeFile()
		' Random access with record length Len(Datum). Record numbers start at 1, so only the
		' first record is read.
		FileOpen(nDatei, "Datum.dat", OpenMode.Random, OpenAccess.Default, OpenShare.Default, Len(Datum))
        FileGet(nDatei, Datum, 1)

        FileClose(nDatei)

		'Die Vorgabeklasse darf nur beim Mannschafts-Turnier geändert oder ausgeschlossen werden
		If FTag.Command6.Tag = "M" Then
			Check1.Enabled = False
			Check1.Checked = True
		Else
			Check1.Enabled = True
		End If


		HelpContextID = 1010
        ' Liste der Klassen-Spielarten füllen
        For k = 0 To 5
            ' The order Z, S, P must match the indexes 0, 1, 2 used when the stored codes are
            ' applied below. For game type 8, P is not added.
            SpArt(k).Items.Add(Art("Z"))

            SpArt(k).Items.Add(Art("S"))

            If FTag.Combo2.SelectedIndex <> 8 Then
                SpArt(k).Items.Add(Art("P"))
            End If
            ' Index 0 stays in place whenever a stored code matches none of Z, S, P.
            SpArt(k).SelectedIndex = 0


        Next k

        'Abfrage, in welcher Einstiegsart das Programm gelaufen ist
        command.CommandText = "SELECT TurnierNr FROM Jahr WHERE FileNR = " & Val(File) & ""
        dataReader = command.ExecuteReader()
        If dataReader.HasRows Then
            Newms_ = True
        End If
        dataReader.Close()

        'Abfrage ob es in dieser Datei einen Datensatz gibt, ausgenommen der neuen Anlage
        command.CommandText = "SELECT TurnierNr FROM Datum WHERE Datum <> '00.00.00' and FileNR = " & Val(File) & ""
        dataReader = command.ExecuteReader()
        ' Only records with a set date are counted. A new tournament not yet saved adds one.
        ' Example: one saved plus one new makes 2, which is more than 1, so the game type is
        ' locked.
        Dim count = 0
        While dataReader.Read
            count += 1
        End While
        dataReader.Close()
        If NeuesTurnier Then
            count += 1
        End If
        If count > 1 Then
            Newms_ = True
        End If

        ' In a team tournament only class A can be chosen. The game types are locked once Newms_
        ' is set.
        If FTag.C_Mannschaft.Checked Then
            For k = 0 To 5
                If k > 0 Then
                    Klasse(k).Enabled = False
                End If
                If Newms_ Then SpArt(k).Enabled = False
            Next k
        End If


        ' Index 2 is used when Klasse or KlasseE is 3. Otherwise index 0 goes with the _m values
        ' and index 1 with the _f values.
        For k = 0 To 2
            ZahlKlassen(k) = 1
        Next k

		Text = "[ " & TurnierName() & " ] " & MODULE1.res("165") '"sport spezifische Gruppenaufteilung," '13.03.2006
		MDat = String.Format("{0:yyyyMMdd}", FTag.DatumP.Value)

		' einzig die Klasse L ist bei Doppelrunden zulässig
        If (FTag.Combo2.SelectedIndex = 2 Or FTag.Combo2.SelectedIndex = 1 Or FTag.Combo2.SelectedIndex = 8) And FTag.Command6.Tag = "M" Then
			Doppelt = True
			Einzelwertung = False
        ElseIf FTag.Command6.Tag = "E" Then
            Doppelt = False
            Einzelwertung = True
        End If


		' Game type 6 in a team tournament allows only one class, so the buttons B to F are
		' disabled.
		If FTag.Combo2.SelectedIndex = 6 And FTag.Command6.Tag = "M" Then
			For k = 1 To 5
				Klasse(k).Enabled = False
			Next 
			ZahlKlassen(2) = 1
			NurEineKlasse = True
		End If

		' Doppelt doubles the limit, from 36 to 72.
		If Doppelt Then
			Grenzwert = 72
		Else
			Grenzwert = 36
		End If

		' Klassengrundwerte may overwrite MaxHcp (doubled for Doppelt), so the Zehner lists are
		' filled only after that call. Example: HandiMax 540 gives 54, or 108 when doubled. CShort
		' rounds half to even, so 365 gives 36.
		MaxHcp = CShort(Einstellung.HandiMax / 10)
		Call Klassengrundwerte()


		For k = 0 To 5
            ' Zehner gives the whole handicap from 0 to MaxHcp, and Einser gives the tenths from 0
            ' to 9.
            For j = 0 To MaxHcp
                Zehner(k).Items.Add(j.ToString)
            Next j
		Next 

		For k = 0 To 5
			For j = 0 To 9
                Einser(k).Items.Add(j.ToString)
            Next j
		Next 
		' die Anzahl der ComboBoxen entspricht der gewählten Klassenzahl

		If Not Einzelwertung Then

            If Datum.Klasse = 3 Then
                Call NettoKl(Doppelt, Netto, ZahlKlassen(2), IU, IO, Datum.KlHandi_m, MDat)

                z = ZahlKlassen(2)
                For k = 0 To 5
                    If k <= ZahlKlassen(2) - 1 Then
                        ' The stored limit is whole part plus tenths, taken from IO(k + 1).
                        ' Example: ZehnerWert 18 and EinerWert 4 give 18.4. The second index of Klass is
                        ' the class count minus one.
                        Klass(2, ZahlKlassen(2) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        ' Slots above the chosen class count are zeroed so no limit from a larger
                        ' count is left behind.
                        Klass(2, ZahlKlassen(2) - 1, k) = 0
                    End If
                Next k

            Else
                Call NettoKl(Doppelt, Netto, ZahlKlassen(0), IU, IO, Datum.KlHandi_m, MDat)

                z = ZahlKlassen(0)
                For k = 0 To 5
                    If k <= ZahlKlassen(0) - 1 Then
                        Klass(0, ZahlKlassen(0) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        Klass(0, ZahlKlassen(0) - 1, k) = 0
                    End If
                Next k

                Call NettoKl(Doppelt, Netto, ZahlKlassen(1), IU, IO, Datum.KlHandi_f, MDat)

                z = ZahlKlassen(1)
                For k = 0 To 5
                    If k <= ZahlKlassen(1) - 1 Then
                        Klass(1, ZahlKlassen(1) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        Klass(1, ZahlKlassen(1) - 1, k) = 0
                    End If
                Next k

            End If

            With Datum
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(0) = .SpArt_0
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(1) = .SpArt_1
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(2) = .SpArt_2
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(3) = .SpArt_3
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(4) = .SpArt_4
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(5) = .SpArt_5
                ' Only the first z game types are applied. Boxes above z keep index 0.
                For k = 0 To z - 1
                    'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                    Select Case m(k)
                        Case "Z"
                            SpArt(k).SelectedIndex = 0
                        Case "S"
                            SpArt(k).SelectedIndex = 1
                        Case "P"
                            SpArt(k).SelectedIndex = 2
                    End Select
                Next k

                ' The value 3 ticks Check1, and any other value selects Option1. The same holds
                ' for KlasseE below.
                Select Case .Klasse
                    Case 3
                        Check1.CheckState = System.Windows.Forms.CheckState.Checked
                    Case Else
                        Option1.Checked = True
                End Select
            End With
        Else
            If Datum.KlasseE = 3 Then
                Call NettoKl(Doppelt, Netto, ZahlKlassen(2), IU, IO, Datum.KlHandiE_m, MDat)

                z = ZahlKlassen(2)
                For k = 0 To 5
                    If k <= ZahlKlassen(2) - 1 Then
                        Klass(2, ZahlKlassen(2) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        Klass(2, ZahlKlassen(2) - 1, k) = 0
                    End If
                Next k

            Else
                Call NettoKl(Doppelt, Netto, ZahlKlassen(0), IU, IO, Datum.KlHandiE_m, MDat)

                z = ZahlKlassen(0)
                For k = 0 To 5
                    If k <= ZahlKlassen(0) - 1 Then
                        Klass(0, ZahlKlassen(0) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        Klass(0, ZahlKlassen(0) - 1, k) = 0
                    End If
                Next k

                Call NettoKl(Doppelt, Netto, ZahlKlassen(1), IU, IO, Datum.KlHandiE_f, MDat)

                z = ZahlKlassen(1)
                For k = 0 To 5
                    If k <= ZahlKlassen(1) - 1 Then
                        Klass(1, ZahlKlassen(1) - 1, k) = ZehnerWert(IO(k + 1)) + EinerWert(IO(k + 1)) / 10

                    Else
                        Klass(1, ZahlKlassen(1) - 1, k) = 0
                    End If
                Next k

            End If


            With Datum
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(0) = .SpArtE_0
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(1) = .SpArtE_1
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(2) = .SpArtE_2
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(3) = .SpArtE_3
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(4) = .SpArtE_4
                'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                m(5) = .SpArtE_5
                For k = 0 To z - 1
                    'UPGRADE_WARNING: Lower bound of array m was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-0FFB-42DC-ABDA-34C6B83CBAA0"'
                    Select Case m(k)
                        Case "Z"
                            SpArt(k).SelectedIndex = 0
                        Case "S"
                            SpArt(k).SelectedIndex = 1
                        Case "P"
                            SpArt(k).SelectedIndex = 2
                    End Select
                Next k

                Select Case .KlasseE
                    Case 3
                        Check1.CheckState = System.Windows.Forms.CheckState.Checked
                    Case Else
                        Option1.Checked = True
                End Select
            End With
        End If

		' Sperre must be False before the next line, because setting Checked raises
		' Klasse_CheckedChanged, and that handler exits at once while Sperre is True. Clearing it
		' afterwards would leave the frames and boxes in their design-time state.
		Sperre = False

        ' z is the count from the last NettoKl branch. In the separate men/women branch that is
        ' the women's count, so it decides the preselected button. z must be at least 1 here.
        Klasse(z - 1).Checked = True 'Radiobutton 'Durch den Wert True wird der Klick-Ereigniss aufgerufen

		If FTag.Command6.Tag = "E" Then
			Label3.Text = MODULE1.res("57") 'einzelwertung"
		Else
			' Outside single scoring, Check1 ends up disabled.
			Check1.Enabled = False
			Label3.Text = MODULE1.res("58") 'bahn"
			Call VerkleinerForm()
		End If

        'UPGRADE_WARNING: Das Screen-Objekt hat einen neuen Verhalten. Klicken Sie hier für weitere: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

		' Comb1 is set only now, so the setup above counts as not yet made by the user.
		Comb1 = 1 'erst jetzt auf Leseschutz abtesten

        ' 12.08.2010
        HoleStammvorgaben()

        ' With no players in the tournament, Command3 stays disabled.
        If Turnierspielerzahl = 0 Then
            Command3.Enabled = False
        End If

        Spielerzahl()

    End Sub

	''' <summary>
	''' Fills the default limits for every class count from 2 to 6 in all three groups alike. Row n
	''' holds n rising limits, and row 0 is never set here. Doppelt values are about twice the
	''' single values, for example 36 against 18. GanzeZahl gives whole numbers only.
	''' </summary>
	Private Sub Klassengrundwerte()
		Dim m As Short

		' MaxHcp bezeichnet die Anzahl der Schritte innerhalb einer ganzen Vorgabezahl
		If Doppelt Then
			' Doubled steps for Doppelt. Example: 540 gives 108.
			MaxHcp = CShort(Einstellung.HandiMax / 10 * 2)
			If Einstellung.HandiMax = 540 Then
				For m = 0 To 2
					'G1
					Klass(m, 1, 0) = 36
					'G2
					Klass(m, 2, 0) = 36
					Klass(m, 2, 1) = 60
					'G3
					Klass(m, 3, 0) = 36
					Klass(m, 3, 1) = 60
					Klass(m, 3, 2) = 72
					'G4
					Klass(m, 4, 0) = 36
					Klass(m, 4, 1) = 52
					Klass(m, 4, 2) = 72
					Klass(m, 4, 3) = 90
					'G5
					Klass(m, 5, 0) = 8
					Klass(m, 5, 1) = 22
					Klass(m, 5, 2) = 36
					Klass(m, 5, 3) = 52
					Klass(m, 5, 4) = 72
				Next 
			Else
				For m = 0 To 2
					'G1
					Klass(m, 1, 0) = 36
					'G2
					Klass(m, 2, 0) = 18
					Klass(m, 2, 1) = 36
					'G3
					Klass(m, 3, 0) = 18
					Klass(m, 3, 1) = 36
					Klass(m, 3, 2) = 54
					'G4
					Klass(m, 4, 0) = 16
					Klass(m, 4, 1) = 32
					Klass(m, 4, 2) = 54
					Klass(m, 4, 3) = 65
					'G5
					Klass(m, 5, 0) = 10
					Klass(m, 5, 1) = 20
					Klass(m, 5, 2) = 30
					Klass(m, 5, 3) = 40
					Klass(m, 5, 4) = 50
				Next 
			End If

		Else
			If GanzeZahl Then
				For m = 0 To 2
					'G1
					Klass(m, 1, 0) = 18
					'G2
					Klass(m, 2, 0) = 18
					Klass(m, 2, 1) = 30
					'G3
					Klass(m, 3, 0) = 18
					Klass(m, 3, 1) = 30
					Klass(m, 3, 2) = 36
					'G4
					Klass(m, 4, 0) = 18
					Klass(m, 4, 1) = 26
					Klass(m, 4, 2) = 36
					Klass(m, 4, 3) = 45
					'G5
					Klass(m, 5, 0) = 4
					Klass(m, 5, 1) = 11
					Klass(m, 5, 2) = 18
					Klass(m, 5, 3) = 26
					Klass(m, 5, 4) = 36
				Next 
			Else
				If Einstellung.HandiMax = 540 Then

					For m = 0 To 2
						'G1
						Klass(m, 1, 0) = 18.4
						'G2
						Klass(m, 2, 0) = 18.4
						Klass(m, 2, 1) = 30.4
						'G3
						Klass(m, 3, 0) = 18.4
						Klass(m, 3, 1) = 30.4
						Klass(m, 3, 2) = 36
						'G4
						Klass(m, 4, 0) = 18.4
						Klass(m, 4, 1) = 26.4
						Klass(m, 4, 2) = 36
						Klass(m, 4, 3) = 45
						'G5
						Klass(m, 5, 0) = 4.4
						Klass(m, 5, 1) = 11.4
						Klass(m, 5, 2) = 18.4
						Klass(m, 5, 3) = 26.4
						Klass(m, 5, 4) = 36
					Next 
				Else

					For m = 0 To 2
						'G1
						Klass(m, 1, 0) = 18.4
						'G2
						Klass(m, 2, 0) = 18.4
						Klass(m, 2, 1) = 30.4
						'G3
						Klass(m, 3, 0) = 12.4
						Klass(m, 3, 1) = 20.4
						Klass(m, 3, 2) = 30
						'G4
						Klass(m, 4, 0) = 12.4
						Klass(m, 4, 1) = 16.4
						Klass(m, 4, 2) = 20
						Klass(m, 4, 3) = 30
						'G5
						Klass(m, 5, 0) = 4.4
						Klass(m, 5, 1) = 11.4
						Klass(m, 5, 2) = 18.4
						Klass(m, 5, 3) = 26.4
						Klass(m, 5, 4) = 30
					Next 
				End If
			End If
		End If

	End Sub

    ''' <summary>
    ''' Runs both when a button is unchecked and when it is checked, but only the newly checked one
    ''' is handled. The row index comes from Tag.
    ''' </summary>
    Private Sub Klasse_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim j, k, Index As Short
        If eventSender.Checked Then

            Dim ind As System.Windows.Forms.RadioButton = CType(eventSender, System.Windows.Forms.RadioButton)
            Index = ind.Tag

            Dim Normal As Font = KlasseNormalFont

            Dim Fett As Font = KlasseFettFont

            If Sperre Then
                Exit Sub
            Else

                ' SpeicherSperre stays True while the values are reloaded. It is reset before
                ' Spielerzahl runs.
                SpeicherSperre = True

                ' Index is zero-based, so button C (Index 2) means three classes for the current
                ' group.
                ZahlKlassen(Geschlecht) = Index + 1
                For k = 0 To 5
                    If k <> ZahlKlassen(Geschlecht) - 1 Then
                        With Klasse(k)
                            .Font = Normal
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                        End With
                    Else
                        With Klasse(k)
                            .Font = Fett
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        End With
                    End If
                Next k
                ' Rows up to Index are shown and editable. With GanzeZahl no tenths can be entered
                ' in any row.
                For k = 0 To KlassenzahlMax - 1
                    If k <= Index Then
                        Frame1(k).Visible = True
                        Zehner(k).Enabled = True
                        Einser(k).Enabled = True
                    Else
                        Frame1(k).Visible = False
                    End If
                    If GanzeZahl Then
                        Einser(k).Enabled = False
                    End If
                Next k

                ' The highest shown class has no upper limit to enter, so its boxes stay locked.
                Zehner(Index).Enabled = False
                Einser(Index).Enabled = False
                Hcp(0).Text = "+9,0"

                Call HoleWerte()
                Call HoleLetzteWerte()
                Call ZwischenSpeicher()

                j = 1
                SpeicherSperre = False

                Spielerzahl()
            End If
        End If
    End Sub

	''' <summary>
	''' Same steps as Klasse_CheckedChanged, but callable with a row index. While Sperre is True it
	''' also does nothing.
	''' </summary>
	Public Sub Vorgabeklasse(ByVal Index As Short)
		Dim j, k As Short

		Dim Normal As New Font("MS Sans Serif", 8.25)

		Dim Fett As New Font("MS Sans Serif", 8.25, FontStyle.Bold)

        If Sperre Then
            Exit Sub
        Else


            SpeicherSperre = True

            ZahlKlassen(Geschlecht) = Index + 1
            For k = 0 To 5
                If k <> ZahlKlassen(Geschlecht) - 1 Then
                    With Klasse(k)
                        .Font = Normal
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                    End With
                Else
                    With Klasse(k)
                        .Font = Fett
                        .ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                    End With
                End If
            Next k
            For k = 0 To KlassenzahlMax - 1
                If k <= Index Then
                    Frame1(k).Visible = True
                    Zehner(k).Enabled = True
                    Einser(k).Enabled = True
                Else
                    Frame1(k).Visible = False
                End If
                If GanzeZahl Then
                    Einser(k).Enabled = False
                End If
            Next k

            Zehner(Index).Enabled = False
            Einser(Index).Enabled = False
            Hcp(0).Text = "+9,0"

            Call HoleWerte()
            Call HoleLetzteWerte()
            Call ZwischenSpeicher()

            j = 1

            SpeicherSperre = False

            Spielerzahl()

        End If


    End Sub

	''' <summary>
	''' MouseDown comes before the click that changes the selection, so the values for the current
	''' class count are kept first.
	''' </summary>
	Private Sub Klasse_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)


        Call ZwischenSpeicher() '27.10.2017

	End Sub

	''' <summary>
	''' A change is copied to every later box, never to earlier ones. Each copy raises this handler
	''' again for the next box. Box 5 copies nothing.
	''' </summary>
	Private Sub SpArt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' da Alle gleiche Art sind, die neue Zuordnung auf alle weiteren verteilen
        Dim spArtBox As System.Windows.Forms.ComboBox = CType(eventSender, System.Windows.Forms.ComboBox)
        Dim index As Short = spArtBox.Tag
        Dim counter As Short
        ' An assignment that fails, for example when a box lacks that item index, is skipped, and
        ' the loop goes on.
        On Error Resume Next
        For counter = index + 1 To 5
            SpArt(counter).SelectedIndex = SpArt(index).SelectedIndex
        Next

    End Sub


End Class
