' Helpers for the tournament data. One routine checks the course pairings picked in a list against
' the random-access file PlatzOrd. with the File suffix, and stages the first match in PP.dat.
' Another pair stores a logo file in the Logo table and reads it back. FileInDB clears the rows
' for a file number, then inserts base64 chunks numbered by LaufNr. FileOutDB reads those rows in
' LaufNr order and appends each chunk's Laenge bytes to one output file. The rest turn scores, CSA
' values and handicaps into text and compute course-rating comparison results. The shared command,
' dataReader and File serve all of them.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Drawing.Printing

Partial Module MODULE1

    ''' <summary>
    ''' Returns False and shows a message if nothing is selected, if no selected entry matches a
    ''' stored pairing whose NR(9) is above 0, or if a selected pairing's nine-hole pars differ from
    ''' those of the first match. The first match becomes the reference in PP.dat record 1. Each
    ''' selected entry is compared with it through a nine number the two share.
    ''' </summary>
    Public Function TestPlatzauswahl(List As ListBox) As Boolean
        Dim PTemp, AktPaar As PlatzZuordnungsTyp
        Dim AktPFolge As String
        Dim AktNr, PaarAnz As Integer
        Dim Vergleich, found As Boolean
        Dim Zeile, Zeile1 As Integer
        Dim TNr1, TNr2 As Short
        Dim i As Short
        Dim J As Integer
        Dim Sri As Integer
        Dim Nummern() As Integer
        Dim Eintrag, Vergleichseintrag As Object

        TestPlatzauswahl = True

        PaarAnz = List.SelectedItems.Count

        Tod("PP.dat")

        If PaarAnz = 0 Then
            Call MsgBox(res("754"), MsgBoxStyle.Information, res("115"))
            TestPlatzauswahl = False
            Exit Function
        End If

        ' PTemp = AktPaar further down replaces these arrays whenever a reference is found.
        ReDim PTemp.Par(17), PTemp.NR(17)

        'Spielpaar suchen
        AktNr = FreeFile()
        FileOpen(AktNr, "PlatzOrd." & File, OpenMode.Random, , , Len(AktPaar))
        For Each Eintrag In List.SelectedItems
            ' The record count is the file length divided by the fixed record length.
            For i = 1 To (LOF(AktNr) / Len(AktPaar))
                FileGet(AktNr, AktPaar, i)
                AktPFolge = RTrim(AktPaar.Name) & " " & wandlePlatzfolge(RTrim(AktPaar.Platzfolge), True)
                ' Only a pairing that also has a second nine (NR(9) above 0) can serve as the
                ' reference. Its first and second nine numbers are parked in Laenge(0) and
                ' Laenge(1) for the comparison pass.
                If AktPFolge = Eintrag.ToString And AktPaar.NR(9) > 0 Then
                    Sri = FreeFile()
                    FileOpen(Sri, "PP.dat", OpenMode.Random, , , Len(PTemp))
                    PTemp = AktPaar
                    PTemp.Laenge(0) = AktPaar.NR(0)
                    PTemp.Laenge(1) = AktPaar.NR(9)
                    FilePut(Sri, PTemp, 1)
                    FileClose(Sri)
                    found = True
                    Exit For
                End If
            Next i
            If found Then Exit For
        Next Eintrag
        If found = False Then
            Call MsgBox(res(1151), MsgBoxStyle.Information, res("115"))
            FileClose(AktNr)
            TestPlatzauswahl = False
            Exit Function
        End If

        'Prüfung auf gleiche Paare
        For Each Vergleichseintrag In List.SelectedItems
            Vergleich = False
            For i = 1 To (LOF(AktNr) / Len(AktPaar))
                FileGet(AktNr, AktPaar, i)
                AktPFolge = RTrim(AktPaar.Name) & " " & wandlePlatzfolge(RTrim(AktPaar.Platzfolge), True)
                If AktPFolge = Vergleichseintrag.ToString Then
                    ReDim Nummern(1)
                    Nummern(0) = AktPaar.NR(0)
                    Nummern(1) = AktPaar.NR(9)
                    i = i + 1
                    Nummern(0) = AktPaar.NR(0)
                    Nummern(1) = AktPaar.NR(9)
                    For TNr1 = 0 To 1
                        found = False
                        For TNr2 = 0 To 1
                            ' Finds a nine number the reference and the candidate share and picks
                            ' the matching Par offsets. Example: reference Laenge {3,5}, candidate
                            ' NR(0)=5, NR(9)=7. TNr1=0 finds nothing. TNr1=1 matches Nummern(0),
                            ' so candidate Par(0..8) is compared with reference Par(9..17).
                            If PTemp.Laenge(TNr1) = Nummern(TNr2) Then
                                found = True
                                Select Case TNr1
                                    Case 0
                                        Zeile1 = 0
                                    Case 1
                                        Zeile1 = 9
                                End Select
                                Select Case TNr2
                                    Case 0
                                        Zeile = 0
                                    Case 1
                                        Zeile = 9
                                End Select
                            End If
                            If found Then Exit For
                        Next TNr2
                        If found Then
                            For J = 0 To 8
                                If AktPaar.Par(J + Zeile) <> PTemp.Par(J + Zeile1) Then
                                    GoTo nächste
                                End If
                            Next J
                            Vergleich = True
                            Exit For
                        End If
                    Next TNr1
                End If
            Next i
            ' An entry that shares no nine number with the reference is treated the same as one
            ' whose pars differ.
            If Vergleich = False Then GoTo nächste
        Next Vergleichseintrag

        FileClose(AktNr)
        Exit Function

' The message names AktPaar as it was last read and the reference PTemp.
nächste:
        Call MsgBox((Chr(187) & RTrim(AktPaar.Name) & " " & wandlePlatzfolge(RTrim(AktPaar.Platzfolge), True) & Chr(171) & " " & res(1149) & " " & Chr(187) & RTrim(PTemp.Name) & " " & wandlePlatzfolge(RTrim(PTemp.Platzfolge), True) & Chr(171) & " " & res(1150)), MsgBoxStyle.Information, res("115"))
        FileClose(AktNr)
        TestPlatzauswahl = False

    End Function

    Public Sub TempAufruf()

    End Sub

    ''' <summary>
    ''' Returns the input unchanged only if it contains a comma. Otherwise it returns an empty
    ''' string.
    ''' </summary>
    Public Function XLeerString(ByRef Prüf As String) As String
        Dim a As Short

        a = InStr(1, Prüf, ",")
        If a = 0 Then
            XLeerString = ""
        Else
            XLeerString = Prüf
        End If
    End Function

    ''' <summary>
    ''' Aktion L_Exists reports whether logo rows exist, L_Speichern stores Datei, L_Holen reads it
    ''' back, L_LogoCheck returns the Logo flag of TurnierDat. An error returns the flag found so
    ''' far, which is False for storing and reading back.
    ''' </summary>
    Public Function LogoDatei(Aktion As Short, Optional ByRef Datei As String = "") As Boolean
        Dim TempLogo As Boolean
        Dim Erfolg As Boolean = False

        On Error GoTo ErrorHandler
        Select Case Aktion
            Case L_LogoCheck
                ' Every TurnierDat row for this file number is read, and any row with Logo True
                ' sets the flag.
                command.CommandText = "SELECT Logo FROM TurnierDat WHERE FileNr = " & Val(File) & ""
                dataReader = command.ExecuteReader()
                While dataReader.Read()
                    If dataReader.Item("Logo") = True Then
                        TempLogo = True
                    End If
                End While
                dataReader.Close()
            Case L_Speichern 'Schreiben
                FileInDB(Datei, Val(File), Erfolg)
                If Erfolg Then Return True
            Case L_Holen 'Lesen
                FileOutDB(Datei, Val(File), Erfolg)
                If Erfolg Then Return True
            Case L_Exists
                command.CommandText = "SELECT LaufNr FROM Logo WHERE FileNr = " & Val(File) & ""
                dataReader = command.ExecuteReader()
                ' Only the presence of rows is checked; their content is not.
                If dataReader.HasRows Then TempLogo = True
                dataReader.Close()

        End Select

        LogoDatei = TempLogo
        Exit Function
ErrorHandler:
        LogoDatei = TempLogo
    End Function

    ''' <summary>
    ''' Datum is compared with Datum2012 to choose the old or the new notation. Old notation: -1000
    ''' gives "0", other values at or below 0 are printed as they are, 33 gets a fixed text, and
    ''' positive values get a sign, e.g. 2 gives "+2". New notation: -1000 gives "Ø", -4 gives
    ''' "-4RO", 1 gives "+1", and other values are printed without a plus sign, e.g. 2 gives "2".
    ''' </summary>
    Public Function SchreibCSA(Datum As String, Csa As Short, Optional Kurz As Boolean = False) As String
        Dim i As Short
        SchreibCSA = ""

        If Datum < Datum2012 Then 'alte Wertung
            If Csa <= 0 Then
                SchreibCSA = IIf(Csa = -1000, "0", Csa)
            ElseIf Csa = 33 Then 'CSA (für ein Loch)
                SchreibCSA = IIf(Kurz, "+3 (nur Unterspiel.)", "+3 (und nur Unterspielungen)")
            Else
                SchreibCSA = String.Format("{0:+0}", Csa)
            End If
        Else 'neue Wertung
            If Csa = -1000 Then
                SchreibCSA = "Ø"
            Else
                Select Case Csa
                    Case -4
                        SchreibCSA = "-4RO"
                    Case 0
                        SchreibCSA = "0"
                    Case 1
                        SchreibCSA = "+1"
                    Case Else
                        SchreibCSA = String.Format("{0:0}", Csa)
                End Select
            End If
        End If
    End Function

    ''' <summary>
    ''' Replaces every apostrophe with a backtick, one at a time, until InStr finds none.
    ''' WandleNameRück reverses this, so text that already held backticks comes back with
    ''' apostrophes.
    ''' </summary>
    Public Function WandleName(Wert As String) As String
        Dim Position As Integer
        WandleName = Wert

        Do
            Position = InStr(WandleName, "'")
            If Position = 0 Then Exit Do
            Mid(WandleName, Position, 1) = "`"
        Loop

    End Function

    Public Function WandleNameRück(Wert As String) As String
        Dim Position As Integer
        WandleNameRück = Wert

        Do
            Position = InStr(WandleNameRück, "`")
            If Position = 0 Then Exit Do
            Mid(WandleNameRück, Position, 1) = "'"
        Loop

    End Function

    ''' <summary>
    ''' Returns the text after the last dot of the name that follows the last backslash, without the
    ''' dot. Example: "C:\a\logo.png" ends the first loop with Z=6, Name "logo.png", i=5, and
    ''' returns "png". A name without a dot leaves i at 0 from the backslash loop, so the whole name
    ''' comes back.
    ''' </summary>
    Public Function FileEndung(Datei As String) As String
        Dim Z, i As Short
        Dim Name As String
        FileEndung = ""

        Z = 1
        Do
            i = InStr(Z, Datei, "\")
            If i = 0 Then Exit Do
            Z = i + 1
        Loop

        Name = Right(Datei, Len(Datei) - Z + 1)

        For Z = Len(Name) To 1 Step -1
            If Mid(Name, Z, 1) = "." Then
                i = Z
                Exit For
            End If
        Next Z
        FileEndung = Right(Name, Len(Name) - i)

    End Function

    ''' <summary>
    ''' Any stored rows for FileNr are deleted first, so old and new chunks never mix. Only Suffix
    ''' goes in as the positional OLE DB parameter; the other values are concatenated into the SQL.
    ''' On error the rows for FileNr are deleted again and Erfolg stays False, leaving no partial
    ''' logo.
    ''' </summary>
    Public Sub FileInDB(File As String, FileNr As Integer, ByRef Erfolg As Boolean)
        Const BinBlockSize As Short = 180
        Dim bytes As Byte() = My.Computer.FileSystem.ReadAllBytes(File)
        Dim iRestbyte As Short = bytes.Length Mod BinBlockSize
        ' Example: a 400-byte file gives jChunks 2 and iRestbyte 40, stored as LaufNr 1 and 2 with
        ' Laenge 180 and LaufNr 3 with Laenge 40.
        Dim jChunks As Short = bytes.Length \ BinBlockSize
        ' VB array bounds are inclusive, so bVoll holds 180 bytes as Pos steps by 180; FileOutDB
        ' writes Laenge bytes of each row. Keep both sides in step.
        Dim bVoll(BinBlockSize - 1) As Byte
        ' With a remainder of 0 the upper bound is -1, which gives an empty array that the code
        ' below never reads.
        Dim bResBy(iRestbyte - 1) As Byte
        Dim datMan As New Dateienmanager
        Dim Logo, Endung As String
        Dim FN, i, j, Pos As Integer
        Dim RestSize, BinSize As Short
        Dim LaufNr As Short

        On Error GoTo ErrorHandler
        Erfolg = False

        'Vorher ggf vorhandene LogoBilder löschen
        command.CommandText = "DELETE * FROM Logo WHERE FileNr = " & FileNr & ""
        command.ExecuteNonQuery()

        Pos = 1
        BinSize = BinBlockSize
        Endung = FileEndung(File)
        FN = FreeFile()
        ' Binary mode with byte positions starting at 1, which is why Pos starts at 1 and moves by
        ' whole chunks.
        FileOpen(FN, File, OpenMode.Binary, , , -1)
        For i = 1 To jChunks
            FileGet(FN, bVoll, Pos, False, False)      ' Read entire chunk into 'bVoll()'
            Logo = Convert.ToBase64String(bVoll)        '   Convert these bytes into a base64 character string

            LaufNr += 1                                 '   Zum Sortieren Zeile beim Auslesen
            'Direkter Eintrag für Zugriff ohne Umwege
            command.CommandText = "INSERT INTO Logo (FileNr, Suffix, Laenge, LaufNr, LogoBild) VALUES (" & FileNr & ", ?, " & BinBlockSize & ", " & LaufNr & ", '" & Logo & "')"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@Suffix", Endung)
            command.ExecuteNonQuery()
            command.Parameters.Clear()
            Pos += BinBlockSize
        Next
        ' A remainder of 0 bytes adds no row.
        If iRestbyte > 0 Then
            FileGet(FN, bResBy, Pos, False, False)      ' Read remaining uneven bytes
            LaufNr += 1
            BinSize = iRestbyte
            Logo = Convert.ToBase64String(bResBy)        '   Convert these bytes into a base64 character string

            command.CommandText = "INSERT INTO Logo (FileNr, Suffix, Laenge, LaufNr, LogoBild) VALUES (" & FileNr & ", ?, " & BinSize & ", " & LaufNr & ", '" & Logo & "')"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@Suffix", Endung)
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        End If
        FileClose(FN)        ' Close and flush current block/stream...
        Erfolg = True

        Exit Sub
ErrorHandler:
        command.Parameters.Clear()
        command.CommandText = "DELETE * FROM Logo WHERE FileNr = " & FileNr & ""
        command.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' When File comes in empty, a new name in TempO with the stored suffix is built and passed
    ''' back through File and LogoName. Chunks are appended in LaufNr order, writing only Laenge
    ''' bytes of each. A File that already exists is appended to, not replaced. On error Erfolg
    ''' stays False.
    ''' </summary>
    Public Sub FileOutDB(ByRef File As String, FileNr As Integer, ByRef Erfolg As Boolean)
        Dim sOut As String
        Dim Logo() As Byte
        Dim TempFile, RandomLogoName As String

        On Error GoTo ErrorHandler
        Erfolg = False

        TempFile = Format(FileNr, "000")
        command.CommandText = "SELECT Suffix, Laenge, LaufNr, LogoBild FROM Logo WHERE FileNr = " & FileNr & " ORDER BY LaufNr ASC;"
        dataReader = command.ExecuteReader()

        While dataReader.Read()
            sOut = dataReader.Item("LogoBild")
            If File = "" Then
                Dim suffix As String = dataReader.Item("Suffix")
                RandomLogoName = Path.GetRandomFileName
                ' Path.GetRandomFileName gives an 8.3 name such as "abcdefgh.ijk". Cutting three
                ' characters leaves "abcdefgh.", and the stored suffix without a dot completes it,
                ' e.g. "abcdefgh.png".
                LogoName = Left$(RandomLogoName, Len(RandomLogoName) - 3)
                ' TempO ends in "\TMO": Image.FromFile (libgdiplus) knows no MONO_IOMAP and reports a
                ' path with "\" as OutOfMemory, so the separators become the system's own.
                File = Path.Combine(TempO, LogoName & suffix).Replace("\"c, Path.DirectorySeparatorChar)
                LogoName = File
                Call Tod(File)
            End If
            ' Each row is decoded on its own, matching the per-chunk encoding in FileInDB.
            Logo = System.Convert.FromBase64String(sOut) ' convert back to byte array
            ' Ausgabe des Logo-Files
            Dim stream As FileStream = New FileStream(File, FileMode.Append, FileAccess.Write)
            stream.Write(Logo, 0, dataReader.Item("Laenge"))
            stream.Close()
        End While

        dataReader.Close()
        Erfolg = True
        Exit Sub

ErrorHandler:
        dataReader.Close()
    End Sub

    ''' <summary>
    ''' Positive text gives its number. "" gives -1. "0" and "-" give 0. Any other non-positive
    ''' text, e.g. "-3" or "x", falls through to the Short default of 0. schreibScoreN maps these
    ''' values back.
    ''' </summary>
    Public Function LeseScore(Score As String) As Short
        If Val(Score) > 0 Then
            LeseScore = Val(Score)
        Else
            Select Case Score
                Case ""
                    LeseScore = -1
                Case "0", "-"
                    LeseScore = 0
            End Select
        End If
    End Function

    ''' <summary>
    ''' 0 becomes "-" and -1 becomes "". Any other value at or below 0 also gives "".
    ''' </summary>
    Public Function schreibScoreN(Score As Short) As String
        schreibScoreN = ""
        Select Case Score
            Case Is > 0
                schreibScoreN = Score
            Case 0
                schreibScoreN = "-"
            Case -1
                schreibScoreN = ""
        End Select
    End Function

    ''' <summary>
    ''' crDelta is in tenths. It is divided by 10 and passed through cintKor, and each hole whose
    ''' Schwierig value is at or below the result gets one stroke. Every other hole is reset to 0.
    ''' The last index is 8 for nine holes and 17 otherwise.
    ''' </summary>
    Public Sub Hole_crAusgleich(_9LochTurnier As Boolean, crDelta As Short, ByRef Schwierig() As Short, ByRef Striche() As Short)
        Dim lochzahl, L As Short

        lochzahl = IIf(_9LochTurnier, 8, 17)
        crDelta = cintKor(crDelta / 10)
        For L = 0 To lochzahl
            Striche(L) = 0
            If Schwierig(L) <= crDelta Then Striche(L) += 1
        Next L
    End Sub

    ''' <summary>
    ''' crErgebnis starts at 0 and stays 0 for method 0, for method 2 with a game type other than
    ''' "Z", and for unknown methods. Method 1 with "Z" and method 2 with "Z" use the gross total.
    ''' Method 1 with any other game type, and method 3 always, add up per-hole values.
    ''' </summary>
    Public Sub Berechne_crErgebnis(_9LochTurnier As Boolean, CrMethode As Integer, ByRef RangNeu As Rangtyp, ByRef crErgebnis As Single)
        Dim PTemp As PlatzZuordnungsTyp
        Dim crStriche(17) As Short
        Dim i, AktNr As Integer
        Dim L, Lochzahl, spielZahl As Short

        Lochzahl = IIf(_9LochTurnier, 8, 17)

        crErgebnis = 0
        Select Case CrMethode
            Case 0 'Ohne Meisterschaftsvergleich
                Exit Sub 'Nicht zuständig
            Case Else
                'Bahndaten laden aus PlatzOrd
                AktNr = FreeFile()
                FileOpen(AktNr, "PlatzOrd.dat", OpenMode.Random, , , Len(PTemp))
                For i = 1 To LOF(AktNr) / Len(PTemp)
                    FileGet(AktNr, PTemp, i)
                    ' If no record matches RangNeu.PNr, PTemp keeps the last record read.
                    If PTemp.PNr = RangNeu.PNr Then Exit For
                Next i
                FileClose(AktNr)
                Select Case CrMethode
                    Case 1 'Verfahren 1:
                        If RangNeu.SpArt = "Z" Then
                        Else
                            GoTo Lochweise
                        End If
                    Case 2 'Verfahren 2:
                        If RangNeu.SpArt = "Z" Then
                        Else
                            Exit Sub
                        End If
                    Case 3 'Verfahren 3:
                        GoTo Lochweise
                    Case Else
                        Exit Sub
                End Select
                'Wertung Brutto > Course Rating
                If _9LochTurnier Then
                    ' CrDelta is in tenths. Example for 18 holes: GesBrutto 80, PPar 72, CrDelta
                    ' 35 gives (8*10 - 35)/10 = 4.5. For nine holes, par and delta are halved and
                    ' the tenths are passed through cintKor.
                    crErgebnis = cintKor((RangNeu.GesBrutto - PTemp.PPar / 2) * 10 - PTemp.CrDelta / 2) / 10
                Else
                    crErgebnis = ((RangNeu.GesBrutto - PTemp.PPar) * 10 - PTemp.CrDelta) / 10
                End If
                Exit Sub
Lochweise:
                'jeweiligen CrTeilerfolg ermitteln(Stableford für jedes einzelne Loch)
                Call Hole_crAusgleich(_9LochTurnier, PTemp.CrDelta, PTemp.Vor, crStriche)
                For L = 0 To Lochzahl

                    spielZahl = 0
                    ' A hole with Brutto 0 costs a point in "P" only and adds nothing in the other
                    ' modes. "Z" adds strokes less the stroke allowance. "S" adds Stableford
                    ' points, never below 0. Example: par 4, Brutto 5, one stroke gives 4+2-5+1=2.
                    ' "P" adds +1, 0 or -1 from the sign of par minus Brutto plus stroke.
                    Select Case RangNeu.Brutto(L)
                        Case 0
                            If RangNeu.SpArt = "P" Then crErgebnis -= 1
                        Case Is > 0
                            Select Case RangNeu.SpArt
                                Case "Z" 'Zählwettspiel
                                    spielZahl = RangNeu.Brutto(L) - crStriche(L)
                                Case "S" 'Stableford-Spiel
                                    spielZahl = PTemp.Par(L) + 2 - RangNeu.Brutto(L) + crStriche(L)
                                    If spielZahl < 0 Then spielZahl = 0
                                Case "P" 'Matchplay-Wertung
                                    Dim punkte As Short
                                    punkte = PTemp.Par(L) - RangNeu.Brutto(L) + crStriche(L)
                                    If punkte > 0 Then
                                        spielZahl = 1
                                    ElseIf punkte = 0 Then
                                        spielZahl = 0
                                    ElseIf punkte < 0 Then
                                        spielZahl = -1
                                    End If
                            End Select
                            crErgebnis += spielZahl
                    End Select

                Next L
        End Select

    End Sub

    ''' <summary>
    ''' True once i has reached the grid's last row index. Otherwise the page decision is passed on
    ''' to Bagger.NächsteSeite with 1.5F.
    ''' </summary>
    Public Function NächsteSeite(ev As PrintPageEventArgs, Bagger As Bagger, ByRef Gitter As DataGridView, ByRef i As Short,
                                 ByRef j1 As Single, ByRef Zeilenzahl As Short, Tageteilnehmer As Short) As Boolean
        If i >= Gitter.RowCount - 1 Then
            NächsteSeite = True
        Else
            NächsteSeite = Bagger.NächsteSeite(ev, j1, Tageteilnehmer, 1.5F)
        End If
    End Function

    ''' <summary>
    ''' Handicaps with "+" count as negative. When the signs differ, the magnitudes are added;
    ''' otherwise the difference is taken. Either is scaled by Teiler1/Teiler2 through cintKor.
    ''' Example: "18" and "10" with 3/4 gives 8*3/4 = 6, so Lochvorgabe1 is "/+6". "+2" and "10"
    ''' gives (2+10)*3/4 = 9, so Lochvorgabe2 is "/+9". Equal values give "/0" to both, and an empty
    ''' input leaves both empty.
    ''' </summary>
    Public Sub Lochspielvorgabe(Teiler1 As Short, Teiler2 As Short, Vorgabe1 As String, Vorgabe2 As String, ByRef Lochvorgabe1 As String, ByRef Lochvorgabe2 As String, Optional OhneStrich As Boolean = False)
        Dim LochVorgTemp1, LochVorgTemp2, LochVorgTemp3 As Integer
        Dim Trennung As String = IIf(OhneStrich, "", "/")

        Lochvorgabe1 = ""
        Lochvorgabe2 = ""
        If Vorgabe1 = "" Or Vorgabe2 = "" Then
            Exit Sub
        End If
        LochVorgTemp1 = IIf(InStr(Vorgabe1, "+") <> 0, Val(Vorgabe1) * -1, Val(Vorgabe1))
        LochVorgTemp2 = IIf(InStr(Vorgabe2, "+") <> 0, Val(Vorgabe2) * -1, Val(Vorgabe2))
        If LochVorgTemp1 < 0 And LochVorgTemp2 >= 0 Or
            LochVorgTemp2 < 0 And LochVorgTemp1 >= 0 Then
            LochVorgTemp3 = cintKor(((Math.Abs(LochVorgTemp1) + Math.Abs(LochVorgTemp2)) * Teiler1) / Teiler2)
        Else
            LochVorgTemp3 = cintKor(Math.Abs(((LochVorgTemp1 - LochVorgTemp2) * Teiler1) / Teiler2))
        End If

        If LochVorgTemp1 > LochVorgTemp2 Then
            Lochvorgabe1 = Trennung & "+" & LochVorgTemp3.ToString
            Lochvorgabe2 = ""
        ElseIf LochVorgTemp2 > LochVorgTemp1 Then
            Lochvorgabe2 = Trennung & "+" & LochVorgTemp3.ToString
            Lochvorgabe1 = ""
        ElseIf LochVorgTemp1 = LochVorgTemp2 Then
            Lochvorgabe1 = Trennung & "0"
            Lochvorgabe2 = Trennung & "0"
        End If
    End Sub

    ''' <summary>
    ''' Returns a single space for empty text, for text of only spaces, or for text whose first
    ''' character has code 0. Otherwise it returns the text with trailing spaces removed.
    ''' </summary>
    Public Function PrüfString(wert As String) As String
        If Len(wert) > 0 Then
            PrüfString = IIf(Asc(Left(wert, 1)) = 0, " ", RTrim(wert))
            If RTrim(wert) = "" Then PrüfString = " "
        Else
            PrüfString = " "
        End If
    End Function

End Module
