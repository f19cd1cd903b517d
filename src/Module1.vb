' Holds the program's shared state and data access. Global fields, constants and enums carry
' paths, flags, settings, tournament format codes and result status codes. Thin functions cover
' the few Win32 calls still needed (client-to-screen conversion, file copy and the screen work
' area), while raw user32 declarations handle window messages and positioning. ÖffneDB must run
' before any routine below, because they all use its open Jet connection and its shared commands.
' Every query scopes rows by Val(File) as FileNr. Routines that walk a reader on one command write
' through a second command, because the reader keeps the first one busy.
Imports System.Data.OleDb
Partial Module MODULE1
    Public UrPfad As String
    Public TournamentWertArt As String

    Public UnloadperCommand As Boolean
    Public LetztFile As String
    Public ErstesTurnier As Boolean
    Public TxtL As Single 'Global für Rutina für überschreitung der rechten unteren Seite
    Public TxtB As Single 'Global für Rutina für überschreitung der rechten unteren Seite
    Public strF_M As System.Drawing.Font
    Public Zocker As Boolean

    Public PrinterTrue As Boolean
    Public PrinterName As String
    ''' <summary>
    ''' Langform_Alter filters on this value as its TurnierNr, so it must be set before that
    ''' function is called.
    ''' </summary>
    Public TurnAktuellNr As Short 'Turniernummer des Turniers, das z.B. gerade abgerechnet wird 3.11.11
    Public TempO As String
    Public ErstF As Boolean

    Public MFlag As Short
    Public FlagP As Short
    Public NeuesTurnier As Boolean
    Public Mannschaftgesperrt As Boolean

    Public Eigner As String
    Public myDTFI As System.Globalization.DateTimeFormatInfo


    Public TurnierCombo As Short
    Public DSicherFUmblatt As Boolean
    Public DemoVers As Boolean
    Public DatenChange As Boolean
    Public AuswahlTurniere As Short
    Public TageAbbruch As Boolean
    ''' <summary>
    ''' AktualisierePoolfile increments this to hand out a new player number and never reads the
    ''' database for it, so it must already hold the highest number in use.
    ''' </summary>
    Public SpielerNrMax As Short
    Public LaufStVg As Short

    Public QsummeOriginal As Long
    Public VersionNew As String
    Public TaskleisteH As Long
    Public Din4Höhe As Single
    Public HTMLSpeicherPfad As String

    Public FStart_Activated_Stop As Boolean
    Public Erinnere As Boolean
    Public Password As String
    ''' <summary>
    ''' Val(File) supplies the FileNr key in every query here. Val reads only leading digits, so
    ''' text with no leading digits gives 0.
    ''' </summary>
    Public File As String
    Public TitelStartsekunden As Long

    Public DatenRücksichern As Boolean
    Public LetzterDS As Short

    Public FStartAktiv As Boolean
    Public ErstFUmblatt As Boolean
    Public Jugend As Boolean
    Public Zeile1NichtDrucken As Boolean
    Public TeeStart As Short
    Public StartlisteTeilnehmer As Short
    Public AbschlagFarbe As Short

    Public DatenAusImport As Boolean '**neu
    Public HTML As Boolean
    Public Druck_Scorekarte As Boolean
    Public Druck_Pin As Boolean
    Public NameChange As Boolean
    Public NameÄnder As Boolean
    Public PlatzChange As Boolean

    Public HelpContextID As Short

    Public ProfilNr As Integer

    Public arrG1(,) As ModDgv.C1 ' Teilnehmer
    Public arrG2(,) As ModDgv.C1 ' Turnierliste 1
    Public arrG3(,) As ModDgv.C1 ' Turnierliste 2


    Public Const Webadresse As String = "www.golf-software.example"
    Public Const Testversion As String = "Master of Tournaments - Testversion"
    Public Const TitelName As String = "Master of Tournaments"
    Public Const RoamingName As String = "Master of Tournaments"
    Public Const Copyright = "Copyright© 1994-2019 "
    Public Const CopyrightEigner = "Dr. Max Mustermann"
    ''' <summary>
    ''' These two factors are reciprocals (3.937 × 0.254 ≈ 1). For example, 100 mm × 3.937 gives
    ''' 393.7 hundredths of an inch, and 393.7 × 0.254 gives 100 mm back.
    ''' </summary>
    Public Const MMtoZoll As Single = 3.937
    Public Const Zoll100toMM As Single = 0.254
    Public Const DatumZocker = "20171231"
    Public Const DatumSperre = "20070101"
    Public Const Datum2007 = "20070101"
    Public Const Datum2008 = "20080101"
    Public Const Datum2014 = "20140101"
    ''' <summary>
    ''' This is a .NET custom date format pattern that yields eight-digit text, the same shape as
    ''' the date constants above it.
    ''' </summary>
    Public Const DatumRück = "yyyyMMdd"

    Public Const Zockeigner = "Sample Golf Club"

    Public Const MAX_PATH As Short = 260
    Public Const LabelMaxlength = 325
    Public Const HELP_CONTEXT As Short = 1  '/* display keyword help */
    Public Const HELP_QUIT As Short = 2    '/* terminate help */

    ''' <summary>
    ''' StatusTyp gives the same four Short values the names X, AG, DQ and NT, so an enum value and
    ''' its Status_ constant can be used interchangeably.
    ''' </summary>
    Public Const Status_NO As Short = 0
    Public Const Status_NR As Short = 1
    Public Const Status_DQ As Short = 2
    Public Const Status_NA As Short = 3
    Public Enum StatusTyp As Short
        X = Status_NO
        AG = Status_NR
        DQ = Status_DQ
        NT = Status_NA
    End Enum

    Public Const St_schwer_leicht As Short = 0
    Public Const St_letzte As Short = 1
    Public Const St_ohne As Short = 2
    Public Const St_letzteschwere As Short = 3

    Public AlbaAktiv As Boolean = False

    ''' <summary>
    ''' These are the standard SetWindowPos values: -1 and -2 as hWndInsertAfter make a window
    ''' topmost or not, and the &amp;H10 and &amp;H40 flags skip activation and show the window.
    ''' </summary>
    Public Const conHwndTopmost As Short = -1
    Public Const conHwndNoTopmost As Short = -2
    Public Const conSwpNoActivate As Short = &H10
    Public Const conSwpShowWindow As Short = &H40

    ''' <summary>
    ''' Tournament format codes run from 0 to 8, and each is a distinct Short value.
    ''' </summary>
    Public Const T_Einzel As Short = 0
    Public Const T_Vierball As Short = 1
    Public Const T_Aggregat As Short = 2
    Public Const T_Vierer As Short = 3
    Public Const T_ViererAuswahl As Short = 4
    Public Const T_Chapman As Short = 5
    Public Const T_ProAm As Short = 6
    Public Const T_Scramble As Short = 7
    Public Const T_Australian As Short = 8
    ' Tage.Turnierart: pair formats (two names per column) and single/team formats
    Public Enum codeTurnierart02 As Short
        codeEinzelstd = 0
        codeMannschaft = 1
        codeVierer = 2
        codeEinzelbestform = 3
        codeMannschaftweiblich = 4
        codeEinzelweiblich = 5
        codeKombinierTemp = 7
    End Enum
    ' Datum.CSA: CSA category, -4 to 1
    Public Enum CSAKategorie As Short
        MSA = -4
        PSA = -3
        PSAI = -2
        JSA_II = -1
        JSA_I = 0
        JSA_IV = 1
    End Enum

    Public Const L_Exists As Short = 1
    Public Const L_Speichern As Short = 2
    Public Const L_Holen As Short = 3
    Public Const L_LogoCheck As Short = 4

    ''' <summary>
    ''' 384 is &amp;H180, the list-box add-string message, sent through one of the SendMessage
    ''' declarations below.
    ''' </summary>
    Public Const LB_ADDSTRING As Long = 384

    Public Const cr_keinAusgleich As Short = 0
    Public Const cr_automatic As Short = 1
    Public Const cr_Bruttounterschied As Short = 2
    Public Const cr_Differenz As Short = 3

    ''' <summary>
    ''' Converts through the WinForms control that owns the handle, and the result is written back
    ''' into the ByRef point. The handle must belong to a control of this process, because
    ''' Control.FromHandle returns Nothing otherwise. The function returns 1 every time, mirroring
    ''' the Win32 success value.
    ''' </summary>
    Function ClientToScreen(ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
        Dim P As Point = Control.FromHandle(New IntPtr(hwnd)).PointToScreen(New Point(lpPoint.X, lpPoint.Y))
        lpPoint.X = P.X : lpPoint.Y = P.Y
        ClientToScreen = 1
    End Function

    ''' <summary>
    ''' Both SendMessage declarations bind the same user32 entry. This one passes lParam ByRef, as a
    ''' pointer to an Integer, and SendMessageBynum passes it by value.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias _
       "SendMessageA" (ByVal hwnd As Integer, ByVal _
       wMsg As Integer, ByVal wParam As Integer, _
       ByRef lParam As Integer) As Integer

    Declare Function SendMessageBynum Lib "user32" Alias "SendMessageA" _
       (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Declare Function SetWindowPos Lib "user32" _
       (ByVal hwnd As Integer, ByVal hWndInsertAfter As _
       Integer, ByVal X As Integer, ByVal Y As Integer, ByVal _
       cx As Integer, ByVal cy As Integer, ByVal wFlags As _
       Integer) As Integer

    ''' <summary>
    ''' Copies one file and overwrites any existing target. TrimEnd removes only the trailing null
    ''' characters, so a pFrom that holds several null-separated names keeps inner nulls, and the
    ''' copy then fails and returns 1. Any exception maps to 1 and success maps to 0, matching the
    ''' Win32 convention that nonzero means failure.
    ''' </summary>
    Public Function SHFileOperation(ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
        ' Only FO_COPY (2) is used; the lists end with null characters.
        Try
            System.IO.File.Copy(lpFileOp.pFrom.TrimEnd(Chr(0)), lpFileOp.pTo.TrimEnd(Chr(0)), True)
            SHFileOperation = 0
        Catch
            SHFileOperation = 1
        End Try
    End Function

    ''' <summary>
    ''' This raw declaration coexists with the RECT overload below. VB picks between them by the
    ''' type of the third argument.
    ''' </summary>
    Public Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Long, ByVal fuWinIni As Integer) As Integer

    ''' <summary>
    ''' Ignores uAction, uParam and fuWinIni and always returns 1. Rectangle.Right and Bottom are
    ''' exclusive edges: a 1920×1040 work area at 0,0 gives Right 1920 and Bottom 1040.
    ''' </summary>
    Public Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As RECT, ByVal fuWinIni As Integer) As Integer
        ' 48 is SPI_GETWORKAREA, the only action called.
        Dim W As Rectangle = Screen.PrimaryScreen.WorkingArea
        lpvParam.Left_Renamed = W.Left : lpvParam.Top = W.Top
        lpvParam.Right_Renamed = W.Right : lpvParam.Bottom = W.Bottom
        SystemParametersInfo = 1
    End Function

#Region "Einstellungen"
    Public Einstellung As Einstellungtyp
#End Region

    Public newSetup As Boolean '= False
    ''' <summary>
    ''' Starts as a one-element array (index 0 only), so code can index element 0 before any
    ''' resizing.
    ''' </summary>
    Public SpNeueStVg() As SpielerTyp = New SpielerTyp(0) {}
    Public ProgrammPfad As String

    Public Culture As String
    Public Sprache As String

    Public TurnierartM As Integer
    Public AMPM As Boolean


    Public TageMannschaft As Boolean
    Public SetupNeu As Boolean = False
    Public Eclectic9Loch As Boolean
    '***Datenbank
    Public reader As System.Resources.ResXResourceSet
    Public LogoName As String

    Public ConnectionString As String
    Public VBTrenn As String = vbCrLf
    ''' <summary>
    ''' ÖffneDB appends this file name to UrPfad and the DATEN folder to form the data source.
    ''' </summary>
    Public DBMaster As String = "ValteVio.mdb"
    Public ChangeCS As Boolean
    Public ChangeAge As Boolean

    Public connection As OleDb.OleDbConnection
    Public command, commandC, commandD As OleDb.OleDbCommand
    Public dataReader, dataReader1 As OleDb.OleDbDataReader
    Public Einzelwertung As Boolean
    Public speicherNamePool As Boolean
    ''' <summary>
    ''' UrPfad is joined to "DATEN\" without a separator, so it must end with a backslash. All three
    ''' commands are created on the connection before it opens, and the connection stays open for
    ''' later calls.
    ''' </summary>
    Public Sub ÖffneDB()
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & UrPfad & "" + "DATEN\" + DBMaster + ";Jet OLEDB:Database password=YOUR_DB_PASSWORD;"
        connection = New OleDb.OleDbConnection(ConnectionString)

        command = connection.CreateCommand()
        commandC = connection.CreateCommand
        commandD = connection.CreateCommand
        connection.Open()
    End Sub

    ''' <summary>
    ''' Copies the template age classes into the current file and tournament TNr. Deleting first
    ''' means repeated calls replace the rows instead of duplicating them. Template rows are marked
    ''' FileNr = -1, and their TurnierNr selects the language set. The template rows are read
    ''' through command while commandC does the inserts.
    ''' </summary>
    Public Sub holeAlterklassen(ByRef TNr As Integer)
        With command
            .CommandText = "Delete * From StAlter where FileNr = " & Val(File) &
                           " and TurnierNr = " & TNr & ""
            .ExecuteNonQuery()
        End With

        Dim Langform, Kurzform As String
        Dim Geschlecht As Short
        Dim Altervon, Alterbis As Short
        Dim Klasse As Short

        ' Picks the template language set. Sprache "D" gives 0, and any other value, for example
        ' "E", gives 1.
        Dim SNrDeutsch As Short = IIf(Sprache = "D", 0, 1)
        command.CommandText = "SELECT * FROM StAlter WHERE FileNr = -1 And TurnierNr = " & SNrDeutsch & ""
        dataReader = command.ExecuteReader()
        Do While dataReader.Read() = True
            Langform = dataReader.Item("Langform")
            Kurzform = dataReader.Item("Kurzform")
            Geschlecht = dataReader.Item("Geschlecht")
            Altervon = dataReader.Item("Altervon")
            Alterbis = dataReader.Item("Alterbis")
            Klasse = dataReader.Item("Klasse")

            With commandC
                ' OleDb binds ? placeholders by position, not by name, so Langform must be added
                ' before Kurzform to match their order in the SQL text.
                .CommandText = "INSERT INTO StAlter (FileNr, TurnierNr, Langform, Kurzform, Geschlecht, Altervon, Alterbis, Klasse) VALUES (" _
                & Val(File) & ", " & TNr & ", ?, ?, " & Geschlecht & ", " & Altervon & ", " & Alterbis & ", " & Klasse & ")"
                .Parameters.Clear()
                ' If(…, "") turns a Nothing column value into an empty string before it is bound.
                .Parameters.AddWithValue("@Langform", If(Langform, ""))
                .Parameters.AddWithValue("@Kurzform", If(Kurzform, ""))
                .ExecuteNonQuery()
                .Parameters.Clear()
            End With
        Loop
        dataReader.Close()
    End Sub

    ''' <summary>
    ''' Writes a player into Pooldat, matched by name. A non-empty AltName is used as the lookup
    ''' key, so a renamed player updates the old row instead of adding a new one.
    ''' SpielerOut.LastUpdate is set as a side effect, and NR is written only when a new row is
    ''' inserted.
    ''' </summary>
    Public Sub AktualisierePool(ByRef SpielerOut As SpielerTyp, ByRef TDatumUhrzeit As Date, ByRef AltName As String)
        Dim SName As String
        Dim SFound As Boolean

        ' Only AltName is trimmed, so SpielerOut.Name must match the stored name exactly when no
        ' AltName is given.
        If AltName = "" Then SName = SpielerOut.Name Else SName = Trim(AltName)

        command.CommandText = "Select Name from Pooldat WHERE Name = ?"
        command.Parameters.Clear()
        command.Parameters.AddWithValue("@Name", If(SName, ""))
        dataReader = command.ExecuteReader()
        ' Only existence matters here, so HasRows is checked without reading any rows.
        If dataReader.HasRows Then
            SFound = True
        End If
        dataReader.Close()
        command.Parameters.Clear()

        SpielerOut.LastUpdate = TDatumUhrzeit
        If SFound Then
            ' There are three positional parameters: the new name, the club and then the old name
            ' in WHERE, and they must be added in that order. LastUpdate goes into the SQL as
            ' quoted text from the default Date-to-String conversion.
            command.CommandText = "Update Pooldat set Name = ?, Geschlecht = " & SpielerOut.Geschlecht & ", Stamm = " & KiPQ(SpielerOut.Stamm) _
                                    & ", Pro = " & SpielerOut.Pro & ", Club = ?, LastUpdate = '" & SpielerOut.LastUpdate _
                                    & "', XAlter = " & SpielerOut.Alter & ", Jahrgang = " & SpielerOut.Jahrgang & " WHERE Name = ?" 'info
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
            command.Parameters.AddWithValue("@AltName", If(SName, ""))
        Else
            command.CommandText = "INSERT INTO PoolDat (Name, NR, Geschlecht, Stamm, Pro, Club, LastUpdate, XAlter, Jahrgang) VALUES (?, " _
                                    & SpielerOut.NR & ", " & SpielerOut.Geschlecht & ", " & KiPQ(SpielerOut.Stamm) _
                                    & ", " & SpielerOut.Pro & ", ?, '" & SpielerOut.LastUpdate _
                                    & "', " & SpielerOut.Alter & ", " & SpielerOut.Jahrgang & ")"
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
        End If
        command.ExecuteNonQuery()
        command.Parameters.Clear()
    End Sub
    ''' <summary>
    ''' Inserts or updates the player's Namelist row for one tournament. It then copies name, sex,
    ''' pro, club, age and birth year to every Namelist row with this Nr in the file. Finally it
    ''' sets the home club (Stamm) only in tournaments whose Datum row is not yet played.
    ''' </summary>
    Public Sub AktualisiereNamelist(ByRef SpielerOut As SpielerTyp, ByVal TurnierNr As Integer, ByVal SpielerNr As Integer, ByVal NeuerTeilnehmer As Boolean)
        command.Parameters.Clear()
        If NeuerTeilnehmer Then
            command.CommandText = "INSERT INTO Namelist (FileNr, Name, NR, Geschlecht, Stamm, Pro, Club, XAlter, Jahrgang, TurnierNr) VALUES (" _
                          & Val(File) & ", ?, " & SpielerNr & ", " & SpielerOut.Geschlecht & ", " & KiPQ(SpielerOut.Stamm) _
                          & ", " & SpielerOut.Pro & ", ?, " & SpielerOut.Alter & ", " & SpielerOut.Jahrgang & ", " & TurnierNr & ")"
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        Else
            command.CommandText = "Update Namelist set Name = ?, Geschlecht = " & SpielerOut.Geschlecht & ", Stamm = " & KiPQ(SpielerOut.Stamm) _
                                     & ", Pro = " & SpielerOut.Pro & ", Club = ?, XAlter = " _
                                     & SpielerOut.Alter & ", Jahrgang = " & SpielerOut.Jahrgang & " WHERE Nr = " & SpielerNr & " and FileNr = " & Val(File) & " and TurnierNr = " & TurnierNr & "" 'info
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        End If

        ' This update has no TurnierNr filter, so the personal details change in every tournament
        ' of the file. It leaves Stamm out, so played tournaments keep the club they were scored
        ' with.
        command.CommandText = "Update Namelist set Name = ?, Geschlecht = " & SpielerOut.Geschlecht _
                                & ", Pro = " & SpielerOut.Pro & ", Club = ?, XAlter = " _
                                & SpielerOut.Alter & ", Jahrgang = " & SpielerOut.Jahrgang & " WHERE Nr = " & SpielerNr & " and FileNr = " & Val(File) & "" 'info
        command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
        command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
        command.ExecuteNonQuery()
        command.Parameters.Clear()
        ' ************ Stammclubänderung
        command.CommandText = "Select TurnierNr From Datum where FileNr = " & Val(File) & " and Gespielt = false"
        dataReader = command.ExecuteReader()
        Do While dataReader.Read()
            commandC.CommandText = "Update Namelist set Stamm = " & KiPQ(SpielerOut.Stamm) & " WHERE Nr = " & SpielerNr & " and TurnierNr = " & dataReader.Item("TurnierNr") & " and FileNr = " & Val(File) & ""
            commandC.ExecuteNonQuery()
        Loop
        dataReader.Close()
    End Sub

    ''' <summary>
    ''' When NeueNr is 0, the player is looked up by name in this file's Poolfile. A found row's Nr
    ''' is reused, and otherwise SpielerNrMax + 1 is assigned. For example, with SpielerNrMax = 57 a
    ''' new name gets 58. The resulting number is returned through both NeueNr and SpielerOut.NR.
    ''' When NeueNr is nonzero, that row is updated directly.
    ''' </summary>
    Public Sub AktualisierePoolfile(ByRef SpielerOut As SpielerTyp, ByVal DatumUhrzeit As Date, ByRef NeueNr As Short)
        Dim SFound As Boolean
        Dim AltNr As Short
        command.Parameters.Clear()
        If NeueNr = 0 Then
            command.CommandText = "Select Nr from Poolfile WHERE FileNr = " & Val(File) & " and Name = ?"
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            dataReader = command.ExecuteReader()
            If dataReader.HasRows Then

                SFound = True
                ' If several rows share the name, the loop keeps the Nr of the last row read.
                While dataReader.Read()
                    AltNr = dataReader.Item("Nr")
                End While
            End If
            dataReader.Close()
            command.Parameters.Clear()

            If SFound Then 'Spieler ist im Turnier schon Teilnehmer gewesen
                NeueNr = AltNr
                SpielerOut.NR = AltNr
                ' erneuten Teilnehmer übernehmen
                command.CommandText = "Update Poolfile set Name = ?, Geschlecht = " & SpielerOut.Geschlecht & ", Stamm = " & KiPQ(SpielerOut.Stamm) _
                                        & ", Pro = " & SpielerOut.Pro & ", Club = ?, LastUpdate = '" & DatumUhrzeit _
                                        & "', XAlter = " & SpielerOut.Alter & ", Jahrgang = " & SpielerOut.Jahrgang & " WHERE FileNr = " & Val(File) _
                                         & " and Nr = " & NeueNr & ""
                command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
                command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
                command.ExecuteNonQuery()
                command.Parameters.Clear()
            Else
                ' The counter is raised before the insert, so the global stays in step with the
                ' number just used.
                SpielerNrMax += 1 ' Spielernummer des Spielers, die im Pool vergeben wird
                NeueNr = SpielerNrMax
                SpielerOut.NR = SpielerNrMax

                command.CommandText = "INSERT INTO Poolfile (FileNr, Name, NR, Geschlecht, Stamm, Pro, Club, LastUpdate, XAlter, Jahrgang) VALUES (" _
               & Val(File) & ", ?, " & SpielerNrMax & ", " & SpielerOut.Geschlecht & ", " & KiPQ(SpielerOut.Stamm) _
               & ", " & SpielerOut.Pro & ", ?, '" & DatumUhrzeit _
               & "', " & SpielerOut.Alter & ", " & SpielerOut.Jahrgang & ")"
                command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
                command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
                command.ExecuteNonQuery()
                command.Parameters.Clear()
            End If
        Else
            ' This path never checks that row Nr exists. If it does not, the update changes zero
            ' rows and nothing is inserted.
            command.CommandText = "Update Poolfile set Name = ?" _
                                    & ", Geschlecht = " & SpielerOut.Geschlecht _
                                    & ", Stamm = " & KiPQ(SpielerOut.Stamm) _
                                    & ", Pro = " & SpielerOut.Pro & ", Club = ?" _
                                    & ", LastUpdate = '" _
                                    & DatumUhrzeit & "', XAlter = " & SpielerOut.Alter _
                                    & ", Jahrgang = " & SpielerOut.Jahrgang _
                                    & " WHERE FileNr = " & Val(File) _
                                    & " and Nr = " & NeueNr & ""
            command.Parameters.AddWithValue("@Name", If(SpielerOut.Name, ""))
            command.Parameters.AddWithValue("@Club", If(SpielerOut.Club, ""))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Returns the long name of an age class for the current file and TurnAktuellNr. The class is
    ''' found by number NR or, when Kurzform is given, by its trimmed short form. The first row read
    ''' wins, and an empty string is returned when nothing matches. NR is ByRef but never changed.
    ''' </summary>
    Public Function Langform_Alter(ByRef NR As Short, Optional ByVal Kurzform As String = "") As String
        Dim Langform As String = ""
        Dim dataReaderx As OleDb.OleDbDataReader

        commandC.Parameters.Clear()
        If Kurzform = "" Then
            commandC.CommandText = "SELECT Langform FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & "and Klasse = " & NR & ""
        Else
            commandC.CommandText = "SELECT Langform FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & "and Kurzform = ?"
            commandC.Parameters.AddWithValue("@Kurzform", Trim(Kurzform))
        End If
        dataReaderx = commandC.ExecuteReader()
        While dataReaderx.Read = True
            Langform = dataReaderx.Item("Langform")
            ' Jumps out after the first row, which works like Exit While, so the reader is still
            ' closed below.
            GoTo weiter
        End While
weiter:
        dataReaderx.Close()
        commandC.Parameters.Clear()
        Return Langform
    End Function


    ''' <summary>
    ''' Finds the age class whose inclusive range Altervon to Alterbis contains Alter, among rows
    ''' for the given Geschlecht or for Geschlecht 2. An Alter of 0 or less returns an empty string
    ''' without running a query.
    ''' </summary>
    Public Function Langform_Alter_ohneKlasse(ByVal FileNr As Integer, ByVal TurnierNr As Integer, ByVal Alter As Short, ByVal Geschlecht As Short) As String
        Dim Langform As String = ""
        Dim dataReaderx As OleDb.OleDbDataReader
        If Alter > 0 Then
            commandC.CommandText = "SELECT Altervon, Alterbis, Langform FROM StAlter WHERE FileNr = " & FileNr & " and TurnierNr = " _
                & TurnierNr & "and (Geschlecht = " & Geschlecht & " Or Geschlecht = 2)"

            dataReaderx = commandC.ExecuteReader()
            While dataReaderx.Read = True
                ' The first row in reader order whose range fits wins. For example, Alter 35 with
                ' rows 0–17 and 18–49 returns the second row's Langform. Overlapping ranges
                ' resolve by that order.
                If Alter >= dataReaderx.Item("Altervon") And Alter <= dataReaderx.Item("Alterbis") Then
                    Langform = dataReaderx.Item("Langform")
                    GoTo weiter
                End If
            End While
weiter:
            dataReaderx.Close()
        End If
        Return Langform
    End Function
End Module
