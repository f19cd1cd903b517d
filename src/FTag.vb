' Sets up a form that carries a tournament's entry data forward from an earlier round and guards
' course-order changes. ErstelleTagListen finds the latest earlier day in the date file and copies
' its player list into the database under the current tournament number. When type and participant
' count match, it also copies flights, teams and team line-ups into the local files and hands them
' to Dateienmanager for saving. SicherDateien makes the .Kop copies that Plausibel restores
' PlatzOrd.dat from when the course check reports an error.
Option Strict Off
Option Explicit On
Partial Friend Class FTag
	Inherits System.Windows.Forms.Form
	
	Dim Datum As DatumTyp
	Dim Tage As DatumTyp
	''' <summary>
	''' While set, the checkbox and combo handlers below do not mark the data as changed.
	''' </summary>
	Dim Comb As Boolean
	''' <summary>
	''' Two text boxes, indexes 0 and 1, that receive the characters cut out of Combo3's text.
	''' </summary>
	Dim Text3(1) As TextBox
	Const MaxTage As Short = 4 ' rounds of a tournament: Bsp 0 to 2 give 2 to 4
	Private Alba As Boolean
	Private Erst As Boolean
	Private KlMannschaft As Boolean
	Private KlMannschaftsEinzel As Boolean
	Private vw_start As Boolean
	Public WithEvents OptionDezimal As System.Windows.Forms.RadioButton
	Friend WithEvents LV_List1 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Takes its date/time and round data from Tage, and compares its type and participant count
    ''' with the chosen earlier day to decide which extra tables get copied.
    ''' </summary>
    Private Sub ErstelleTagListen(ByRef Tage As DatumTyp)

        Dim TeamFile As Dateienmanager = New Dateienmanager

        Dim i, RekNr As Integer
        Dim StartNr As Integer
        Dim TagFile As DatumTyp
        Dim VonList((MaxTage + 1) * 2 - 1) As Integer
        Dim MannschaftsFile As MannschaftTyp
        Dim SpielerFile() As SpielerTyp
        Dim Mannflight As MannFlightTyp
        Dim zaehl, SpNr As Integer
        Dim RechNeu As DatumTyp
        Dim RechLeer As DatumTyp
        Dim spName(1) As String
        Dim spLadiesName(1) As String
        Dim SpielerName() As String
        Dim UhrZeit As String
        Dim Startspieler As Short
        Dim RechDaten As Integer
        Dim AktuellerTeilnehmer As Integer
        Dim TeamFileN As TeamNeuTyp
        Dim AltQual() As Integer
        Dim LaufId As Integer

        ' Gender labels in German and English, so they can be matched against StAlter.Langform in
        ' whichever language Sprache selects.
        spName(0) = "Herren"
        spName(1) = "Damen"
        spLadiesName(0) = "Gentlemen"
        spLadiesName(1) = "Ladies"

        ' Indexed by the Geschlecht value read from the database, so slots 0 to 2 are available.
        ReDim AltQual(2)

        If Sprache = "D" Then
            SpielerName = spName
        Else
            SpielerName = spLadiesName
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        LV_List1.Items.Clear()

        ' Each record of the date file is one day; only filled records dated before Tage are
        ' listed, and each item's ImageKey keeps its record number.
        FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(TagFile))
        For i = 1 To LOF(1) / Len(TagFile)

            FileGet(1, TagFile, i)
            If TagFile.Datum <> "00.00.00" And DatumZeit(TagFile.DatumUhrzeit) < DatumZeit(Tage.DatumUhrzeit) Then
                LV_List1.Items.Add(DatumZeit(TagFile.DatumUhrzeit), i.ToString)
            End If

        Next

        ' With no earlier day there is nothing to carry over, so only the date data is saved.
        If LV_List1.Items.Count = 0 Then

            FileClose(1)

            TeamFile.Speicher_Datum()
            TeamFile = Nothing

        Else

            ' The last list item's ImageKey gives the record number of the earlier day to copy
            ' from.
            i = LV_List1.Items.Item(LV_List1.Items.Count - 1).ImageKey

            FileGet(1, TagFile, i)

            FileClose(1)


            ' Startspieler holds the earlier day's tournament number, and later queries use it to
            ' select that day's rows.
            Startspieler = TagFile.TurnierNr

            RechDaten = TagFile.Teilnehmer

            TeamFile.Speicher_Datum()

            If EignerAusnahme() Then

                command.CommandText = "SELECT Langform, Geschlecht, Altervon FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " ORDER BY Altervon ASC;"
                dataReader = command.ExecuteReader
                ' Rows arrive in ascending Altervon order, so each gender slot ends up with the
                ' largest matching Altervon.
                While dataReader.Read

                    If dataReader("Langform") = SpielerName(0) Then
                        AltQual(dataReader("Geschlecht")) = dataReader("Altervon")
                    ElseIf dataReader("Langform") = SpielerName(1) Then
                        AltQual(dataReader("Geschlecht")) = dataReader("Altervon")
                    End If
                End While

                dataReader.Close()

            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            command.CommandText = "SELECT * FROM Namelist WHERE FileNr = " & Val(File) & " AND TurnierNr = " & TagFile.TurnierNr & ""
            dataReader = command.ExecuteReader
            ' SpielerFile is filled from index 1; slot 0 stays empty and the insert loop runs 1 to
            ' zaehl.
            While dataReader.Read

                zaehl = zaehl + 1

                ReDim Preserve SpielerFile(zaehl)

                With SpielerFile(zaehl)

                    .Name = dataReader("Name")
                    ' In this case ages come from the gender table and the birth year is derived
                    ' for Tage's date. Otherwise the stored birth year is kept and the age is
                    ' worked out for the earlier day's date.
                    If EignerAusnahme() Then
                        .Alter = AltQual(dataReader("Geschlecht"))
                        .Jahrgang = JahrgangvonAlter(Tage.Datum, .Alter)
                    Else
                        .Jahrgang = dataReader("Jahrgang")
                        .Alter = AltervonJahrgang(.Jahrgang, TagFile.Datum)
                    End If
                    .Club = dataReader("Club")
                    .Geschlecht = dataReader("Geschlecht")
                    .NR = dataReader("NR")
                    .Pro = dataReader("Pro")
                    .Stamm = StammAusPoolfile(.NR, 0)
                    .TurnierNr = TurnAktuellNr

                End With

            End While

            dataReader.Close()

            For i = 1 To zaehl

                SpNr = i

                ' Single quotes in names and clubs are doubled so the SQL string literal stays
                ' intact.
                command.CommandText = "INSERT INTO Namelist (FileNr, Name, NR, Geschlecht, Stamm, Pro, Club, XAlter, Jahrgang, TurnierNr) VALUES (" & Val(File) & ", '" & Replace(SpielerFile(SpNr).Name, "'", "''") & "', " & SpielerFile(SpNr).NR & ", " & SpielerFile(SpNr).Geschlecht & ", " & KiPQ(SpielerFile(SpNr).Stamm) & ", " & SpielerFile(SpNr).Pro & ", '" & Replace(SpielerFile(SpNr).Club, "'", "''") & "', " & SpielerFile(SpNr).Alter & ", " & SpielerFile(SpNr).Jahrgang & ", " & SpielerFile(SpNr).TurnierNr & ")"
                command.ExecuteNonQuery()

            Next

            '|||||||||||||||||||||||||||||||||||||||||||||||||||||||
            '||         Mannflights in Datei übertrage             ||
            '|||||||||||||||||||||||||||||||||||||||||||||||||||||||


            Tod("Mannflight.dat")

            If Not TagFile.Lochspiel Then

                ' Flights are copied only when the earlier day has the same tournament type and
                ' participant count as Tage.
                If TagFile.Turnierart = Tage.Turnierart And Tage.Teilnehmer = RechDaten Then

                    FileOpen(1, "Mannflight.dat", OpenMode.Random, , , Len(Mannflight))

                    command.CommandText = "SELECT TurnierNr, MannNr, TeamNr, Lauf FROM Mannflights WHERE FileNr = " & Val(File) & " AND TurnierNr = " & Startspieler & ""

                    dataReader = command.ExecuteReader
                    ' i is both the row count and the next record number; if no rows were read,
                    ' the empty Mannflight.dat is deleted.
                    i = 0
                    While dataReader.Read

                        Mannflight.TurnierNr = TurnAktuellNr
                        Mannflight.TeamNr = dataReader("TeamNr")
                        Mannflight.MannNR = dataReader("MannNr")
                        Mannflight.Lauf = dataReader("Lauf")
                        i = i + 1
                        FilePut(1, Mannflight, i)

                    End While
                    dataReader.Close()
                    FileClose(1)

                    If i = 0 Then Kill("Mannflight.dat")

                End If

                '|||||||||||||||||||||||||||||||||||||||||||||||||||||||
                '||         Mannschaft in Datei übertrage             ||
                '|||||||||||||||||||||||||||||||||||||||||||||||||||||||

                FileOpen(1, "Mannschaft." & File, OpenMode.Random, , , Len(MannschaftsFile))
                ' i starts at the existing record count, so teams are appended after the records
                ' already in the file. Example: 3 existing records plus 2 rows gives records 4 and
                ' 5.
                i = LOF(1) / Len(MannschaftsFile)

                command.CommandText = "SELECT TurnierNr, MannNr, MannName, GesBrutto, GesNettostamm FROM Mannschaft WHERE FileNr = " & Val(File) & " AND TurnierNr = " & Startspieler & ""

                dataReader = command.ExecuteReader
                While dataReader.Read

                    MannschaftsFile.File = Val(File)
                    MannschaftsFile.TurnierNr = TurnAktuellNr
                    MannschaftsFile.MannNR = dataReader("MannNr")
                    MannschaftsFile.Mannschaftsname = dataReader("MannName")
                    ' Totals are zeroed so the new round starts with no carried-over scores.
                    MannschaftsFile.GesBrutto = 0
                    MannschaftsFile.GesNettostamm = 0
                    i = i + 1
                    FilePut(1, MannschaftsFile, i)

                End While
                dataReader.Close()
                FileClose(1)

                ' The file is deleted only when it was empty and the query returned no rows.
                If i = 0 Then Kill("Mannschaft." & File)

                TeamFile.Speicher_Mannschaft()

            End If


            '|||||||||||||||||||||||||||||||||||||||||||||||||||||||
            '||          Team in Datei übertrage             ||
            '|||||||||||||||||||||||||||||||||||||||||||||||||||||||

            If Tage.Turnierart <> 0 And Not Tage.Lochspiel And Tage.Teilnehmer = RechDaten Then

                Dim Stechen As New Stechen

                ' Startspieler is zeroed and passed to Teamexists; the value it holds afterward is
                ' the TurnierNr used to read TeamFile rows.
                Startspieler = 0
                i = 0
                If Stechen.Teamexists(Tage.TurnierNr, Startspieler) = False Then

                    ' Four player slots, 0 to 3, filled from columns SpNr_1 to SpNr_4.
                    ReDim TeamFileN.SpNr(3)

                    Tod("TeamFile.dat")
                    FileOpen(1, "TeamFile.dat", OpenMode.Random, , , Len(TeamFileN))
                    ' Rows are written in LaufId order, so record numbers follow run order.
                    command.CommandText = "SELECT * From TeamFile where FileNr = " & Val(File) & " and TurnierNr = " & Startspieler & " ORDER BY LaufId ASC;"
                    dataReader = command.ExecuteReader
                    While dataReader.Read

                        TeamFileN.FileNr = dataReader("FileNr")
                        TeamFileN.TurnierNr = Tage.TurnierNr
                        TeamFileN.TeamNr = dataReader("TeamNr")
                        For zaehl = 1 To 4

                            TeamFileN.SpNr(zaehl - 1) = dataReader("SpNr_" & zaehl.ToString)

                        Next
                        TeamFileN.LaufId = dataReader("LaufId")

                        i = i + 1
                        FilePut(1, TeamFileN, i)

                    End While
                    dataReader.Close()
                    FileClose(1)

                    If i = 0 Then Kill("TeamFile.dat")

                    TeamFile.Speicher_Team()

                End If
                Stechen = Nothing

            End If

            TeamFile = Nothing

            ' The wait cursor is reset only on this path; the path with no earlier day leaves it
            ' unchanged.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End If

    End Sub
	
	''' <summary>
	''' Each .Kop name is passed to Tod first, then every .dat file that exists is copied to its
	''' .Kop. Plausibel uses PlatzOrd.Kop to roll back.
	''' </summary>
	Public Sub SicherDateien()
		
		Tod("Datum.Kop")
		Tod("PlatzOrd.Kop")
		Tod("StAlter.Kop")
		Tod("Preise.Kop")
		
		If Exists("Datum.dat") Then FileCopy("Datum.dat", "Datum.Kop")
		If Exists("PlatzOrd.dat") Then FileCopy("PlatzOrd.dat", "PlatzOrd.Kop")
		If Exists("Preise.dat") Then FileCopy("Preise.dat", "Preise.Kop")
		
	End Sub
	
	
	''' <summary>
	''' Erfolg starts as True and turns False only when the course-selection check returns text;
	''' without Spiel.dat no check runs.
	''' </summary>
	Public Sub Plausibel(ByRef Erfolg As Boolean)

        Erfolg = True

        Dim Stechen As Stechen
        Dim FileN As Dateienmanager
        Dim KeinFehler As String

        If Exists("Spiel.dat") Then

            Stechen = New Stechen
            KeinFehler = ""
            FileN = New Dateienmanager

            ' KeinFehler starts empty and ChangedCourse_selection fills it; any non-blank text
            ' counts as a failure.
            Stechen.ChangedCourse_selection(KeinFehler)
            If RTrim(KeinFehler) <> "" Then
                Erfolg = False
                machMeldung(KeinFehler, 1121, 1129)
                ' Puts back the course order that SicherDateien saved, replacing the rejected
                ' PlatzOrd.dat.
                If Exists("PlatzOrd.Kop") Then
                    Tod("PlatzOrd.dat")
                    Rename("PlatzOrd.Kop", "PlatzOrd.dat")
                End If
            End If
            ChangeAge = False
            Stechen = Nothing

        End If

    End Sub
	
	
	
	''' <summary>
	''' A state change is marked as a data change only while Comb is not set.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub Check4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check4.CheckStateChanged
		If Not Comb Then DatenChange = True
	End Sub
	
	Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
		Dim Stellen() As Integer
		Dim StellenI() As Integer
		Dim StellenG() As Integer
		Dim Lang As Integer
		
		' Character positions in Combo3's text, with German layout at 12 and 14 and other layouts
		' at 11 and 13.
		StellenI = New Integer(){12, 14}
		StellenG = New Integer(){11, 13}
		
		' The second field is two characters long when decimal display is chosen. Example: English
		' with OptionDezimal checked gives Text3(0) as character 11 and Text3(1) as characters 13
		' to 14.
		Lang = IIf(OptionDezimal.Checked, 2, 1)
		Stellen = IIf(Sprache = "D", StellenI, StellenG)
		If Not Comb Then DatenChange = True
		Text3(0).Text = Mid(Combo3.Text, Stellen(0), 1)
		Text3(1).Text = Mid(Combo3.Text, Stellen(1), Lang)
	End Sub
End Class
