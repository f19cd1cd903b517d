' Collects shared helpers for a tournament program: point adjustments from per-player values, row
' counting and name loading from the Poolfile table through the module's shared command object,
' parallel-array sorting, help lookup, and database backup. Initialisiere checks the AnzeigeDat
' version rows and, when version 5600 is absent, runs the Bagger upgrade steps in order.
' ErneuereDB shows the progress controls on FTitel, and Initialisiere hides them again when it
' finishes. The CR_ and KeyPress helpers filter typed characters, check the fixed mask positions
' and normalise one-decimal values in text boxes. UmbruchText measures words with the form's
' graphics to wrap text and returns the needed height.
Partial Module MODULE1
    Public Const Datum2012 As String = "20120101"
    Public Const Datum2016 As String = "20160101"
    Public Function PktNettospiel(ByRef SpArt As String, ByRef PPar As Short, ByRef Sp() As Short, ByRef Status As Short, ByRef GesNettostamm As Single, ByRef GesPktNetto As Short, ByRef _9LochTurnier As Boolean) As Short
        Dim LPar As Short
        Dim max_ As Short

        ' Every path that matches no branch, or that fails a guard below, returns 0.
        PktNettospiel = 0

        ' LPar is 18 for a nine-hole tournament and 36 otherwise, and it is used only in case "S".
        LPar = IIf(_9LochTurnier, 18, 36)

        'Brutto und halbbruttospieler
        If Status = 1 Then
            ' Status 1 returns the negated Sp(4) and Status 2 the negated Sp(5), so these players
            ' skip the SpArt cases entirely.
            PktNettospiel = -Sp(4)
        ElseIf Status = 2 Then
            PktNettospiel = -Sp(5)
        ElseIf Status = max_ Then
            Select Case SpArt
                Case "Z"
                    If Sp(1) > 0 Then
                        If GesNettostamm < PPar + Sp(1) Then
                            ' The Single difference is converted to Short on return. For example,
                            ' PPar 72, Sp(1) 10 and GesNettostamm 78.5 give 3.5, which rounds to
                            ' 4.
                            PktNettospiel = PPar + Sp(1) - GesNettostamm
                        End If
                    End If
                Case "S"
                    If Sp(1) > 0 Then
                        If GesPktNetto > LPar - Sp(1) Then
                            ' Returns the excess over LPar minus Sp(1). For example, LPar 36,
                            ' Sp(1) 6 and GesPktNetto 34 give 34 - 30 = 4.
                            PktNettospiel = GesPktNetto - (LPar - Sp(1))
                        End If
                    End If
                Case "P"
                    If Sp(1) > 0 Then
                        If GesPktNetto > -Sp(1) Then
                            ' For example, Sp(1) 5 and GesPktNetto -2 pass the check (-2 > -5) and
                            ' give 3.
                            PktNettospiel = Sp(1) + GesPktNetto
                        End If
                    End If
            End Select
        End If

    End Function
    Public Function All(ByVal Datei As String) As Short
        Dim dataReaderD As OleDb.OleDbDataReader
        Dim Spieler As Integer
        Spieler = 0
        ' Counts by reading every matching row, so the result is the number of rows in table Datei
        ' whose FileNr equals Val(File).
        commandC.CommandText = "Select FileNr from " & Datei & " where FileNr = " & Val(File) & ""
        dataReaderD = commandC.ExecuteReader
        While dataReaderD.Read
            Spieler = Spieler + 1
        End While
        dataReaderD.Close()
        All = Spieler
    End Function
    Public Sub HoleMembers(ByRef Teilnehmer As Short, ByRef Alle() As String, ByRef Nummer() As Short)

        'Datenbereitstellung in Alle(), Teilnehmer=1..All()
        Dim dataReaderD As OleDb.OleDbDataReader
        Dim Suche() As Short
        Dim Su() As String

        ReDim Suche(All("Poolfile"))
        ReDim Su(All("Poolfile"))
        Teilnehmer = 0
        ' Rows are stored from index 1, so index 0 of Nummer and Alle is unused. The caller's
        ' arrays must hold at least as many entries as there are rows with Nr from 1 to 4999.
        commandC.CommandText = "Select Nr, Name from Poolfile where FileNr = " & Val(File) & " and Nr > 0 and Nr < 5000"
        dataReaderD = commandC.ExecuteReader
        While dataReaderD.Read
            Teilnehmer = Teilnehmer + 1
            Nummer(Teilnehmer) = dataReaderD("NR")
            Alle(Teilnehmer) = dataReaderD("Name")
        End While
        dataReaderD.Close()
    End Sub
    Public Sub HoleNamen(ByRef SpName() As String, ByRef SpNr() As Short, ByRef Zahl As Short)
        Dim dataReaderD As OleDb.OleDbDataReader
        Dim n As Integer
        n = 0
        ' Unlike HoleMembers, this query has no Nr filter, so every row of the current file is
        ' loaded starting at index 1 and Zahl receives the count.
        commandC.CommandText = "Select Name, Nr from Poolfile where FileNr = " & Val(File) & ""
        dataReaderD = commandC.ExecuteReader
        While dataReaderD.Read
            n = n + 1
            SpName(n) = dataReaderD("Name")
            SpNr(n) = dataReaderD("Nr")
        End While
        dataReaderD.Close()
        Zahl = n
    End Sub
    ''' <summary>
    ''' Selection sort over Array1(von..bis) that applies the same swaps to Tagarray1, so the tags
    ''' stay paired with their values. Kor 1 sorts ascending and Kor -1 sorts descending because the
    ''' multiplication flips the comparison. Kor 0 makes every comparison false, so nothing moves.
    ''' </summary>
    Public Sub SortiereDiff(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Single, ByRef Tagarray1() As Short, ByRef Kor As Short)
        Dim j, Min, k As Short
        Dim temp As Single
        Dim tempMin As Single
        Dim temp1 As Short
        For j = von To bis - 1
            Min = j
            tempMin = Array1(j)
            For k = j + 1 To bis
                ' The comparison is strict, so among equal values the first one found stays the
                ' minimum. For example, [3,1,2] with Kor 1 becomes [1,2,3], and with Kor -1 it
                ' becomes [3,2,1].
                If Array1(k) * Kor < tempMin * Kor Then
                    Min = k
                    tempMin = Array1(k)
                End If
            Next k
            temp = Array1(j)
            Array1(j) = Array1(Min)
            Array1(Min) = temp
            temp1 = Tagarray1(j)
            Tagarray1(j) = Tagarray1(Min)
            Tagarray1(Min) = temp1
        Next j
    End Sub
    Public Sub WinHelp(ByVal Frm As Form, ByVal HelpNr As Short)
        Dim HelpFile As String
        Dim Suchbegriff As String
        ' Sprache "D" selects the German help file, and any other value selects the English one.
        If Sprache = "D" Then HelpFile = ProgrammPfad & "ValteVio.chm" Else HelpFile = ProgrammPfad & "ValteVioE.chm"
        Select Case HelpNr
            Case 1900
                Suchbegriff = res("931") 'Orientierung
            Case 1100
                Suchbegriff = res("932") 'Autostart
            Case 1000
                Suchbegriff = res("814") 'Spieleranlage
            Case 1010
                Suchbegriff = res("141") 'Ausdruck aktualisieren
            Case 1020
                Suchbegriff = res("815") 'TN Löschen
            Case 1030
                Suchbegriff = res("816") 'Nr umbenennen
            Case 1040
                Suchbegriff = res("817") 'Suchen
            Case 1050
                Suchbegriff = res("419") 'Drucken_
            Case 1060
                Suchbegriff = res("933") 'Ausdruck speichern
            Case 1070
                Suchbegriff = "Ende"
            Case 1080
                Suchbegriff = res("934")  'Hilfe anzeigen_
            Case 1700
            ' Case 1700 and any HelpNr not listed leave Suchbegriff as Nothing when it is passed
            ' to ShowHelp.
            Case 1800
                Suchbegriff = res("936") 'Registrierung_
            Case 1200
                Suchbegriff = "Tournament" 'Wettspiel
            Case 1210
                Suchbegriff = res("826") 'Mannschaftsspieler
            Case 1230
                Suchbegriff = res("773") 'Nenngeld
            Case 1240
                Suchbegriff = res("937")
            Case 1400
                Suchbegriff = res("332") ' INfofenster Urkunden
            Case 1410
                Suchbegriff = res("938") 'Datenexport
            Case 1420
                Suchbegriff = res("940")
            Case 1430
                Suchbegriff = res("939")
            Case 1510
                Suchbegriff = res("941") 'Interpolation
            Case 1520
                Suchbegriff = res("55") 'Alphabet anzeigen
            Case 1300
                Suchbegriff = res("784")  'Name festlegen_
            Case 1310
                Suchbegriff = res("691") 'Minicups_
            Case 1320
                Suchbegriff = res("731") 'Inhalte_Rangliste
            Case 1330
                Suchbegriff = res("833") 'Bahn_
            Case 1340
                Suchbegriff = res("834") 'Gruppengröße_
            Case 1350
                Suchbegriff = res("835") 'Gruppensetzung_
            Case 1360
                Suchbegriff = res("46")
            Case 1370
                Suchbegriff = res("748") ' Mannschaftsrangl
            Case 1600
                Suchbegriff = res("862") 'CR-allg. Einstellungen
            Case 1610
                Suchbegriff = res("942") 'Einbeziehen in die CR
            Case 1640
                Suchbegriff = res("864")  'EDS_
            Case 2000
                Suchbegriff = res("943") 'Sortierung
            Case 2010
                Suchbegriff = res("944") 'Netto masc
            Case 2020
                Suchbegriff = res("945") 'Brutto ladies
            Case 2030
                Suchbegriff = res("946") 'Guest
            Case 2040
                Suchbegriff = res("95") 'Summenrangliste
            Case 2050
                Suchbegriff = res("987")
        End Select
        ' Opens the keyword index of the compiled help file positioned at Suchbegriff, with Frm as
        ' the parent.
        Help.ShowHelp(Frm, HelpFile, HelpNavigator.KeywordIndex, Suchbegriff)
    End Sub
    Public Sub Verzeichnis(ByRef Verz As String)
        ' A missing directory makes ChDir(Verz) fail. The handler creates it, and Resume re-runs
        ' that same ChDir, which then succeeds. The second ChDir restores the previous working
        ' directory.
        On Error GoTo L0
        Dim aktVerzeichnis As String
        aktVerzeichnis = CurDir()
        ChDir(Verz)
        ChDir(aktVerzeichnis)
        Exit Sub
L0:     'Verzeichnis nicht vorhanden
        My.Computer.FileSystem.CreateDirectory(Verz)
        Resume
    End Sub

    Public Function Initialisiere() As Boolean
        'Wird aufgerufen bei:newSetup und nach Setup Neu
        Dim XXX As Bagger
        Dim lStart_Activated_Stop As Boolean
        Dim Gefunden As Boolean
        XXX = New Bagger
        Gefunden = False
        lStart_Activated_Stop = FStart_Activated_Stop
        ' The flag is cleared for the whole upgrade and restored from lStart_Activated_Stop at
        ' Ende, whichever path reaches it.
        FStart_Activated_Stop = False 'Damit MDI-Form nicht aufgeschaltet wird als Hintergrund
        My.Computer.FileSystem.CurrentDirectory = UrPfad & "DATEN\"
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader
DatenAuslesen:
        ' Loops over the rows through the label, so the first row whose Version equals 5600 ends
        ' the check with True and skips every upgrade step.
        If dataReader.Read Then
            If dataReader("Version") = 5600 Then
                Initialisiere = True
                dataReader.Close()
                GoTo Ende 'Richtige DB-Version
            Else
                GoTo DatenAuslesen
            End If
        Else
            dataReader.Close()
        End If
        ' Reached only when no row holds 5600. The flag is set before the upgrades run, so it
        ' stays set even if a step stops the chain.
        newSetup = True 'Neustarten, check in : FTiTel_activated
        ' Each step reports through Gefunden, and the first False jumps to Ende with the result
        ' still False. The steps must run in this order because the chain stops at the first
        ' failure.
        XXX.Bagger4800(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger4900(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5000(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_1(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_2(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_3(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_4(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_5(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5100_6(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5200(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5300(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5320(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5330(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5390(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5400(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5500(Gefunden)
        If Not Gefunden Then GoTo Ende
        XXX.Bagger5600(Gefunden)
        ' Returns True only if the final 5600 step reports Gefunden.
        If Gefunden Then Initialisiere = True
Ende:
        ' Undoes what ErneuereDB shows: hides the progress bar and Label8, and brings back Label6
        ' and Label7.
        With FTitel
            .ProgressBar1.Visible = False
            .Label8.Visible = False
            .Label6.Visible = True
            .Label7.Visible = True
            .Refresh()
        End With
        XXX = Nothing
        FStart_Activated_Stop = lStart_Activated_Stop
    End Function

    Public Function CSA_Wert(ByVal Datum As String, ByVal CSA As Short, ByVal GewNettoPkt As Short) As Short

        'Wert Datum zwischen 0101_2012 und _2016
        'Return: 3 für CSA= 33
        'Return: CSA für CSA=0..3 bei Datum vor 0101_2012
        '3 müßte eigentlich 4 sein. Aber: Bei der BC hat bei gleichem HCP-Tag der Spieler mit dem höheren Gesamt-Nettopunktwert gewonnen. Da wir so etwas ähnliches nicht haben, wählen wir den 3. Tag
        If CSA = -1000 Or Datum >= Datum2016 Then Return 0 'Die behalten wir so bei, vielleicht kann man da noch was daraus lernen
        If Datum < Datum2012 Then
            ' Before 2012 a CSA of 33 maps to 3. From 2012 up to 2015 the value is returned
            ' unchanged.
            If CSA = 33 Then
                Return 3
            Else 'Das kann die alte CSA_Wert-Funktion einfach so übernehmen
                Return CSA
            End If
        Else
            Return CSA
        End If
    End Function
    Public Sub C_Richte(ByVal Frm As System.Windows.Forms.Form, ByVal command As System.Windows.Forms.Button)
        ' Places the button 3 pixels above the bottom of the client area. For example, height 400
        ' and button 23 give Top 374.
        command.Top = Frm.ClientRectangle.Height - command.Height - 3
    End Sub
    Public Function RegistryValue(ByVal keyName As String, ByVal Value As String) As String
        Dim rkBase As Microsoft.Win32.RegistryKey
        ' Opens the subkey under HKEY_CURRENT_USER with write access, although it is only read.
        rkBase = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName, True)
        ' Without the key (no Windows shell folders) the caller keeps its own folder
        If rkBase Is Nothing Then Return ""
        ' The stored registry value is converted to String.
        Return rkBase.GetValue(Value)
    End Function
    Public Sub KeyPressEvents(ByVal Textbox As TextBox, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Lediglich Nummerneingabe möglich
        Select Case Asc(e.KeyChar)
            ' Only backspace (8) and the digits 0–9 pass. Setting Handled on any other key drops
            ' the keystroke.
            Case 8, 48 To 57
            Case Else
                e.Handled = True
        End Select
    End Sub
    Public Function FormattedText_Mask(ByVal TCR As System.Windows.Forms.MaskedTextBox) As Boolean
        'Bsp: mit cText = Mid(KiPQ((Ziel.GesNettoPkt / Ziel.Par) * 10), 1, 3) & " "    => 28.3
        Dim j As Short
        FormattedText_Mask = True
        ' Positions 1, 2 and 4 must not be blank, and position 3 is skipped. For example, "28.3"
        ' passes and "2 .3" fails.
        For j = 1 To 4
            If j <> 3 Then
                If Mid(TCR.Text, j, 1) = " " Then FormattedText_Mask = False
            End If
        Next

    End Function
    Public Sub CR_KP(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Short
        a = Asc(e.KeyChar)
        Select Case a
            ' Backspace, tab, comma, dot and digits are kept. Every other key sets a to 0, so it
            ' is suppressed below.
            Case 8, 9 : 'Backspace, Tabulator
            Case 44, 46 'Komma, Punkt, invariant
            Case 48 To 57 : 'Zahlen
            Case Else : a = 0

        End Select
        If a = 0 Then e.Handled = True

    End Sub
    Public Sub CR_L(ByVal CR As System.Windows.Forms.MaskedTextBox)
        Dim D As Single
        With CR
            ' An incompletely filled mask clears the box instead of parsing it.
            If Not FormattedText_Mask(CR) Then
                .Text = ""
                Exit Sub
            Else
                D = KiP(.Text, False)
                ' Values of 100 or more are capped at 99.9. The result is then formatted with
                ' exactly one decimal place, and Tag keeps the formatted text.
                If D >= 100 Then D = 99.9
                .Text = String.Format("{0:0.0}", D)
                .Tag = .Text
            End If
        End With
    End Sub
    Public Sub CR_GF(ByVal CR As System.Windows.Forms.TextBox)
        With CR
            ' A value of 0 or less puts the caret at the start. Otherwise the caret goes to the
            ' end and the current text is stored in Tag.
            If KiP(.Text, False) <= 0 Then
                .SelectionStart = 0
            Else
                .SelectionStart = Len(.Text)
                .Tag = .Text
            End If

        End With
    End Sub
    Public Function KiPQ(ByVal Wert As Single) As String
        'Gibt bei einer Zahl wie etwa 2,3 "2.3" aus, statt "2,3".
        Dim t As String, Kommapos As Integer

        ' Assigning the Single to a String uses the current culture, so the decimal separator may
        ' be a comma.
        t = Wert
        On Error GoTo L0
10:
        ' Each pass replaces one comma with a dot and jumps back until none is left. For example,
        ' "28,3" becomes "28.3".
        Kommapos = InStr(t, ",") 'Soll "."-ausgeben falls möglich
        If Kommapos = 0 Then
            KiPQ = t
            Exit Function
        End If
        Mid(t, Kommapos, 1) = "."
        GoTo 10
' Any conversion error returns "0".
L0:     KiPQ = "0"
    End Function
    Public Sub DatenSichern(ByVal Frm As Form)
        Dim i As Long
        Dim Eingabe As String
        Dim VonVerz, NachVerz As String
        Dim NachDatei As String
        Dim AktVerz As String
        Dim fSuccess2 As Integer
        Dim fos As SHFILEOPSTRUCT
        Dim Message, Titel As String
        Dim Endung As String
        NachDatei = DBMaster
        AktVerz = "C:\"
        VonVerz = UrPfad & "DATEN" & "\" & NachDatei
        Endung = "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"
        If Endung <> "" Then
            ' The user's Desktop shell folder becomes the dialog's start folder. "C:\" stays as
            ' the default when the lookup returns "".
            Eingabe = RegistryValue(Endung, "Desktop")
            If Eingabe <> "" Then
                AktVerz = Eingabe
            End If
        End If
        ' The dialog repeats until the chosen name ends with DBMaster and differs from the source
        ' path. Cancel leaves the sub without copying.
        Do
            With FStart.SaveFileDialog1
                .Filter = "*.mdb|*.mdb"
                .FileName = NachDatei
                .Title = res("867") & ":" 'Sicherheitskopie unter dem Namen
                .InitialDirectory = AktVerz
                If .ShowDialog = DialogResult.OK Then
                    NachVerz = .FileName
                    ' Removes the file name from the chosen path, so the dialog reopens in the
                    ' same folder if it is shown again.
                    AktVerz = Left(.FileName, Len(.FileName) - (Len(NachDatei)))
                    If Right(.FileName, Len(NachDatei)) <> NachDatei Then
                        Message = res("868")  'Datei muß "Master.mdb" heißen !
                        i = MsgBox(Message, 64, "Master of Tournaments©")
                    ElseIf VonVerz = NachVerz Then
                        Message = res("869")  'Master.MDB kann nicht in sich selbst kopiert werden !
                        i = MsgBox(Message, 64, "Master of Tournaments©")
                    Else
                        .Dispose()
                        ChDir(TempO)
                        Exit Do
                    End If
                Else
                    .Dispose()
                    Exit Sub
                End If
            End With
        Loop
        Frm.Refresh()
        Cursor.Current = Cursors.WaitCursor
        ' SHFileOperation with wFunc 2 (FO_COPY) copies the file. Flag &H10 (FOF_NOCONFIRMATION)
        ' overwrites an existing target without asking.
        fos.wFunc = 2
        ' The API expects double-null-terminated path lists, so one null is appended here and
        ' marshalling adds the terminating one.
        fos.pFrom = VonVerz & vbNullChar
        fos.pTo = NachVerz & vbNullChar
        fos.fFlags = &H10
        fSuccess2 = SHFileOperation(fos)
        Cursor.Current = Cursors.Default
        ' SHFileOperation returns 0 on success. Any other value shows the failure message.
        If fSuccess2 = 0 Then
            Message = res("870") 'Kopieren erfolgreich beendet……!
        Else
            Message = res("871") 'Fehler beim Kopieren ……!
        End If
        Titel = "Master of Tournaments©"
        i = MsgBox(Message, 64, Titel)
        ChDir(TempO)
    End Sub
    Public Function RowSelected(ByVal Grid As System.Windows.Forms.DataGridView) As Short
        Dim i As Short
        RowSelected = -1
        For i = 0 To Grid.RowCount - 1
            ' The loop does not stop at the first match, so the last selected row wins. For
            ' example, rows 1 and 3 selected give 3, and no selection gives -1.
            If Grid.Rows(i).Selected Then RowSelected = i
        Next
    End Function
    ''' <summary>
    ''' The wrapped text is returned through AKL and its height through G1_set, while the function's
    ''' own return value stays "".
    ''' </summary>
    Public Function UmbruchText(ByVal Frm As Form, ByVal ZeilenLänge As Short, ByVal SpBreite As String, ByRef AKL As String, ByRef G1_set As Single, Optional ByVal OhneVbcr As Boolean = False, Optional ByVal MitKomma As Boolean = False) As String

        Dim k, start_ As Short
        Dim Teilsatz As String
        Dim Fr As Font
        Dim Pp As SizeF
        Dim HoeheEinerTextZeile As Single
        Dim G As Graphics
        Dim ZeilenZaehler As Short = 1

        Dim BreiteEinerTextZeile As Single = 0

        UmbruchText = ""
        Fr = New Font("Microsoft Sans Serif", 8.25)
        Pp = New SizeF
        Teilsatz = ""

        G = Frm.CreateGraphics
        AKL = ""
        If Trim(SpBreite) = "" Then
            ' An empty text sets AKL to resource 142, and the height is one measured line.
            AKL = res("142")
        Else
            Pp = G.MeasureString("T", Fr)
            HoeheEinerTextZeile = Pp.Height

            start_ = 1
            BreiteEinerTextZeile = 0

            ' A trailing space is added so the last word also triggers the flush below.
            If Right(SpBreite, 1) <> " " Then SpBreite = SpBreite & " "
            For k = 1 To Len(SpBreite)

                ' Text is split after each space or comma, and each piece's measured width in
                ' 8.25-point Microsoft Sans Serif is added to the running line width.
                If Mid(SpBreite, k, 1) = " " Or Mid(SpBreite, k, 1) = "," Then 'tatsächlicher Umbruch

                    Teilsatz = Mid(SpBreite, start_, k - start_ + 1)
                    Pp = G.MeasureString(Teilsatz, Fr)
                    BreiteEinerTextZeile = BreiteEinerTextZeile + Pp.Width

                    If BreiteEinerTextZeile > ZeilenLänge - 2 Then

                        ' With OhneVbcr the Chr(13) break is left out, but the line counter still
                        ' increases.
                        If OhneVbcr Then
                            AKL = AKL & Teilsatz
                        Else
                            AKL = AKL & Chr(13) & Teilsatz
                        End If
                        BreiteEinerTextZeile = Pp.Width
                        ZeilenZaehler = ZeilenZaehler + 1
                    Else
                        AKL = AKL & Teilsatz
                    End If
                    Teilsatz = ""
                    start_ = k + 1
                End If
            Next k

            AKL = Trim(AKL)

            ' Unless MitKomma is set, everything from the last comma onward is cut off.
            If Not MitKomma Then
                For k = Len(AKL) To 1 Step -1
                    If Mid(AKL, k, 1) = "," Then
                        AKL = Left(AKL, k - 1)
                        Exit For
                    End If
                Next k
            End If
        End If

        Pp = G.MeasureString(AKL, Fr)
        ' The height is the line count multiplied by the measured height of the final AKL string.
        G1_set = ZeilenZaehler * Pp.Height

    End Function
    Public Function ZeilenhöheMax(ByVal grid As System.Windows.Forms.DataGridView, ByVal TxtHöhe() As Single, ByVal Zahl As Short) As Single
        Dim i As Short
        ZeilenhöheMax = 0
        ' Takes the largest of the first Zahl heights and adds 4 pixels of padding. The result is
        ' never less than the grid's header height. For example, heights 12 and 26 give 30, or 35
        ' if the header is 35.
        For i = 0 To Zahl - 1
            If TxtHöhe(i) > ZeilenhöheMax Then ZeilenhöheMax = TxtHöhe(i)
        Next
        ZeilenhöheMax = ZeilenhöheMax + 4
        If ZeilenhöheMax < grid.ColumnHeadersHeight Then ZeilenhöheMax = grid.ColumnHeadersHeight
    End Function
    Public Sub ErneuereDB()
        With FTitel
            .ProgressBar1.Visible = True
            .Label8.Visible = True
            .Refresh()
        End With
        ' DoEvents lets the newly shown progress controls paint before the blocking upgrade work
        ' starts.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Module
