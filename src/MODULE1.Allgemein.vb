' Shared helpers for the program: reading decimal numbers, recalculating a player's handicap
' (Stamm) after a round, building net class ranges, placing and drawing on forms, formatting
' dates, and small file and record lookups. Stammneu relies on Stammerhöhung, Schonschlag and
' MultiStamm, and each of them scans Einstellung.Klasse for the first class bound at or above a
' handicap held in tenths. CenterF and FormMaxHöhe both measure the band between FStart's toolbar
' and the taskbar, and CenterF also stores the taskbar height in the module-level TaskleisteH. The
' record helpers open relative file names, so they act on the current directory, and some of them
' use the current tournament number in File.
Imports System.Data.Oledb
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Partial Module MODULE1
    '****Allgemeine Variable*********
    '*****Window******
    '****Datei Deklaration von Turnier********
    '****Federal.globlas*****
    'Datenbank Datum
    '*****allgemeine Einstellungen
#Region "Funktionen"
    ''' <summary>
    ''' Parses a number that may use "." or "," as the decimal mark. A minus anywhere blanks every
    ''' character up to and including it. Example: "-1,5" becomes " 1,5". Val gives 1, so the comma
    ''' branch is used: LOp=1 and RUp=5 over 10^1, which gives -1.5. On any runtime error the result
    ''' is 0 and Abbruch is True.
    ''' </summary>
    Function KiP(ByVal Wert As String, Optional ByRef Abbruch As Boolean = False) As Single
        Dim MiN As Short, i As Short, Negativ As Short = 1, LOp As Integer, RUp As Integer
        Dim Komma() As String = {".", ","}
        On Error GoTo FehlerMeldung
        Abbruch = False
        ' Repeats until no "-" is left. Several minus signs still give only one sign flip.
        Do
            MiN = InStr(Wert, "-")
            If MiN = 0 Then Exit Do
            For i = 1 To MiN
                Mid(Wert, i, 1) = " "
            Next
            Negativ = -1
        Loop
        KiP = CDbl(Val(Wert)) * Negativ
        ' Val stops at a comma, so the integer and fraction parts are rebuilt by hand. For "1,05",
        ' RUp=5 is divided by 10^2, which gives 1.05.
        For i = 0 To UBound(Komma)
            MiN = InStr(Wert, Komma(i))
            If MiN > 0 Then
                LOp = Val(Left(Wert, MiN - 1))
                RUp = Val(Right(Wert, Len(Wert) - MiN))
                KiP = (LOp + RUp / (10 ^ (Len(Wert) - MiN))) * Negativ
            End If
        Next
        Exit Function

FehlerMeldung:
10:
        KiP = 0
        Abbruch = True
    End Function

    ''' <summary>
    ''' Returns the new handicap after one round. Handicaps are worked in tenths (AktSt), and the
    ''' result is converted back to a Single.
    ''' </summary>
    Function Stammneu(ByRef CSA As Short, ByRef Turnierdatum As String, ByVal StammV As Single, ByRef Status As Short, ByRef Nettopkt As Short, ByRef Pro As Boolean, ByVal _9Lochturnier As Boolean) As Single
        Dim Abbruch As Boolean, i As Short, AktSt As Short, Neustamm As Boolean
        Dim BZdown(), BZup() As Integer
        Dim j As Short, CSAb, grenze As Short, Diff As Integer

        ' Pros, Status 3 and StammV -100 return 0 without any calculation.
        If Pro Or Status = 3 Or StammV = -100 Then Exit Function
        If _9Lochturnier Then
            BZdown = Einstellung.BZdown9
            BZup = Einstellung.BZup9
        Else
            BZdown = Einstellung.BZdown18
            BZup = Einstellung.BZup18
        End If
        Stammneu = StammV
        AktSt = StammV * 10
        ' Finds the player's class. If that class has -1 in BZdown or BZup, the handicap stays
        ' StammV.
        For i = 0 To UBound(Einstellung.Klasse)
            If AktSt <= Einstellung.Klasse(i) Then
                If BZdown(i) = -1 Or BZup(i) = -1 Then Exit Function
                Exit For
            End If
        Next i
        ' A CSA of -1000 counts as 0 in the net comparison.
        CSAb = IIf(CSA = -1000, 0, CSA)
        If Status <> 0 Then
            If CSA > -4 Or CSA = -1000 Then
                If AktSt < Einstellung.StammMax Then
                    AktSt = AktSt + Stammerhöhung((AktSt))
                    Neustamm = True
                End If
            End If
        Else
            ' Diff is 36 plus the adjustment minus the net points. If it is larger than the class
            ' buffer, the handicap goes up one step, capped by Einstellung.StammMax.
            Diff = 36 + CSAb - Nettopkt
            If Diff > Schonschlag(AktSt, BZup, BZdown) Then
                If AktSt < Einstellung.StammMax Then
                    AktSt = AktSt + Stammerhöhung((AktSt))
                    Neustamm = True
                End If
            ElseIf Diff < 0 Then
                ' Lowers the handicap once for each point above 36+CSAb. Example: CSAb=0 and
                ' Nettopkt=39 give three steps. MultiStamm is looked up again at each step, so the
                ' step size can change when the handicap crosses a class bound.
                For j = 37 + CSAb To Nettopkt
                    AktSt = AktSt - MultiStamm((AktSt))
                    Neustamm = True
                Next
            End If
        End If
        If Neustamm Then
            Stammneu = AktSt / 10
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Gives Einstellung.Überspielung of the first class whose bound is at or above Stamm, or 0
    ''' when Stamm is above every bound.
    ''' </summary>
    Function Stammerhöhung(ByVal Stamm As Short) As Short
        Dim i As Short
        Stammerhöhung = 0
        For i = 0 To UBound(Einstellung.Klasse)
            If Stamm <= Einstellung.Klasse(i) Then
                Stammerhöhung = Einstellung.Überspielung(i)
                Exit For
            End If
        Next i
    End Function


    ''' <summary>
    ''' Gives the buffer width BZup minus BZdown for Stamm's class, or 0 if no class matches.
    ''' </summary>
    Function Schonschlag(ByRef Stamm As Short, ByVal BZup() As Integer, ByVal BZdown() As Integer) As Short
        Dim i As Short
        Schonschlag = 0
        For i = 0 To UBound(Einstellung.Klasse)
            If Stamm <= Einstellung.Klasse(i) Then
                Schonschlag = BZup(i) - BZdown(i)
                Exit For
            End If
        Next i
    End Function


    ''' <summary>
    ''' Gives the lowering step Einstellung.Unterspielung for Stamm's class. If no class matches,
    ''' the result is the default 0.
    ''' </summary>
    Function MultiStamm(ByVal Stamm As Short) As Short
        Dim i As Short
        For i = 0 To UBound(Einstellung.Klasse)
            If Stamm <= Einstellung.Klasse(i) Then
                MultiStamm = Einstellung.Unterspielung(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Draws a dark line over a light line one pixel lower, which gives a sunken separator at Tope
    ''' across the form's client width.
    ''' </summary>
    Sub EtchedLine(ByRef Frm As Form, ByVal e As PaintEventArgs, ByVal Tope As Short)
        Dim Light As New Pen(System.Drawing.SystemColors.ControlLightLight)
        Dim Dark As New Pen(System.Drawing.SystemColors.ControlDark)
        Dim LineRight As Short
        LineRight = Frm.ClientRectangle.Width - 8
        e.Graphics.DrawLine(Dark, 4, Tope, LineRight, Tope)
        e.Graphics.DrawLine(Light, 4, Tope + 1, LineRight, Tope + 1)
        Dark.Dispose()
        Light.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns True only for a file that opens and is not empty. A zero-length file is deleted and
    ''' reported as missing.
    ''' </summary>
    Function Exists(ByRef Datei As String) As Boolean
        Dim i As Long
        i = FreeFile()
        On Error Resume Next
        FileOpen(i, Datei, OpenMode.Input)
        If Err.Number = 0 Then
            If FileLen(Datei) = 0 Then
                FileClose(i)
                Kill(Datei)
                Exists = False
            Else
                Exists = True
            End If
        Else
            Exists = False
        End If
        FileClose(i)
    End Function

    ''' <summary>
    ''' Doubles each "&amp;" so that labels show it as a literal character instead of a mnemonic
    ''' marker, for example "A&amp;B" becomes "A&amp;&amp;B".
    ''' </summary>
    Function ExUnd(ByVal PName As String) As String
        Dim i As Short, a As Short
        a = 1
        Do
            i = InStr(a, PName, "&")
            If i = 0 Then Exit Do
            PName = Left(PName, i) + "&" + Right(PName, Len(PName) - i)
            ' Skips past the newly inserted "&" so the search does not loop on it.
            a = i + 2
        Loop
        ExUnd = RTrim(PName)
    End Function

    ''' <summary>
    ''' Deletes a file and ignores any error, such as the file not existing.
    ''' </summary>
    Sub Tod(ByRef Datei As String)
        On Error Resume Next
        Kill(Datei)
        Exit Sub
    End Sub


    ''' <summary>
    ''' Fills IU/IO (1-based) with the lower and upper bounds of the net classes. Only positive
    ''' KlHandi entries count, and a last class ends at the maximum handicap.
    ''' </summary>
    Sub NettoKl(ByRef Doppelt As Boolean, ByRef HandiMax As Short, ByRef ZahlKlassen As Short, ByRef IU() As Single, ByRef IO() As Single, ByRef KlHandi() As Single, ByRef Datum As String)
        Dim i, Z As Short, Diff As Single
        ZahlKlassen = 0
        ' Format rounds to one decimal, and the result is converted back into the Single.
        For i = 0 To 5
            KlHandi(i) = Format(KlHandi(i), "0.0")
            If KlHandi(i) > 0 Then
                ZahlKlassen = ZahlKlassen + 1
                IO(ZahlKlassen) = KlHandi(i)
            End If
        Next 'i

        ' Example: KlHandi = 12.4 and 24 with Einstellung.HandiMax 540 gives IO = 12.4, 24, 54 and
        ' IU = -100, 12.5, 24.1.
        ZahlKlassen = ZahlKlassen + 1
        IU(1) = -100
        If Doppelt Then
            IO(ZahlKlassen) = Einstellung.HandiMax / 10 * 2
            HandiMax = CInt(Einstellung.HandiMax / 10 * 2)
            Z = 72
        Else
            IO(ZahlKlassen) = Einstellung.HandiMax / 10
            HandiMax = CInt(Einstellung.HandiMax / 10)
            Z = 36
        End If
        ' Each lower bound follows the previous upper bound by 0.1. From Z (36, or 72 for Doppelt)
        ' upward, the gap becomes a whole stroke.
        For i = 2 To ZahlKlassen
            If IO(i - 1) >= Z Then Diff = 1 Else Diff = 0.1
            IU(i) = Format(IO(i - 1) + Diff, "0.0")
        Next i

    End Sub

    ''' <summary>
    ''' Centres Frm horizontally on the primary screen. Vertically it centres the form between the
    ''' bottom of FStart.Toolbar1 and the top of the taskbar.
    ''' </summary>
    Sub CenterF(ByRef Frm As Form, Optional ByVal OhneForm As Boolean = False)
        Dim ScreenH As Short, Screentope As Short
        Dim R As Long, testR As RECT, testP As POINTAPI
        Cursor.Current = Cursors.WaitCursor
        ' The taskbar height is the screen height minus testR.Bottom. It is stored in module-level
        ' TaskleisteH, which other code can read.
        R = SystemParametersInfo(48, 0, testR, 0)
        TaskleisteH = Screen.PrimaryScreen.Bounds.Height - testR.Bottom
        'Breite
        Frm.Left = (Screen.PrimaryScreen.Bounds.Width - Frm.Width) / 2
        'Höhe
        R = ClientToScreen(FStart.Toolbar1.Handle.ToInt32, testP)
        ' ClientToScreen gives the toolbar's screen position, so the usable band starts just below
        ' the toolbar.
        Screentope = testP.Y + FStart.Toolbar1.Height
        ScreenH = Screen.PrimaryScreen.Bounds.Height - TaskleisteH - Screentope
        Frm.Top = Screentope + (ScreenH - Frm.Height) / 2
        If OhneForm = False Then FStart.TopMost = False
        Exit Sub
    End Sub

    ''' <summary>
    ''' Gives the same toolbar-to-taskbar height as CenterF, less a 20-pixel margin, using a local
    ''' TaskleisteH.
    ''' </summary>
    Function FormMaxHöhe() As Long
        Dim TaskleisteH As Long, Screentope As Short
        Dim R As Long, testR As RECT, testP As POINTAPI

        R = SystemParametersInfo(48, 0, testR, 0)
        TaskleisteH = Screen.PrimaryScreen.Bounds.Height - testR.Bottom
        R = ClientToScreen(FStart.Toolbar1.Handle.ToInt32, testP)
        Screentope = testP.Y + FStart.Toolbar1.Height
        FormMaxHöhe = Screen.PrimaryScreen.Bounds.Height - TaskleisteH - Screentope - 20
    End Function


    ''' <summary>
    ''' Shutdown order: remove temp files, record the last-run date, close the database connection,
    ''' dispose the main forms, then End stops the process.
    ''' </summary>
    Sub EndeProgramm()
        Dim X As New DateienZusammensetzen
        LöschTempdateien((TempO))
        X.SetzeLetzterAufruf(X.DatumRück(Now))
        Cursor.Current = Cursors.Default
        connection.Close()
        FUmBlatt.Dispose()
        FStart.Dispose()
        End
    End Sub

    ''' <summary>
    ''' Maps a tournament type code 0–8 to its display name. Some names come from res, and other
    ''' codes return "".
    ''' </summary>
    Function Turnierart(ByRef TNr As Short, Optional ByRef Teil As Object = Nothing) As String
        Turnierart = ""
        'Tteil -1 =Handi; 5 = ohne Handi
        Select Case TNr
            Case 0 : Turnierart = res("40")
            Case 1 : Turnierart = res("41")
            Case 2 : Turnierart = res("42")
            Case 3 : Turnierart = res("43")
            Case 4 : Turnierart = res("44")
            Case 5 : Turnierart = "Chapman"
            Case 6 : Turnierart = "Pro/Am, Am/Am"
            Case 7 : Turnierart = "Scramble"
            Case 8 : Turnierart = "Australian-" & res("43")
        End Select
    End Function
    ''' <summary>
    ''' Reads the tournament name for the current File number. If several rows match, the last one
    ''' wins, and the result is "" if none match.
    ''' </summary>
    Function TurnierName() As String
        Dim readerC As OleDbDataReader
        TurnierName = ""
        commandC.CommandText = "Select Name from TurnierDat where FileNr = " & Val(File) & ""
        readerC = commandC.ExecuteReader
        Do While readerC.Read
            TurnierName = RTrim(readerC.Item("Name"))
        Loop
        readerC.Close()
    End Function

    ''' <summary>
    ''' Accepts a Date or a yyyyMMdd string. Any other type leaves myDate at its default. Kurz gives
    ''' "day abbreviated-month", and otherwise the short date pattern of myDTFI is used.
    ''' </summary>
    Function SchreibDat(ByRef Datum As Object, Optional ByVal Kurz As Boolean = False) As String
        Dim myDate As Date

        If TypeOf Datum Is Date Then
            myDate = CType(Datum, Date)
        ElseIf TypeOf Datum Is String Then
            Dim myYear As Integer, myMonth As Integer, myDay As Integer
            myYear = Microsoft.VisualBasic.Left(CType(Datum, String), 4)
            myMonth = Microsoft.VisualBasic.Mid(CType(Datum, String), 5, 2)
            myDay = Microsoft.VisualBasic.Right(CType(Datum, String), 2)

            myDate = New System.DateTime(myYear, myMonth, myDay)
        End If
        If Kurz Then
            Dim mon As Integer, montext As String, T As Integer
            mon = Month(myDate)
            montext = myDTFI.GetAbbreviatedMonthName((mon))
            T = DateAndTime.Day(myDate)
            SchreibDat = T.ToString & " " & montext
        Else
            SchreibDat = myDate.ToString("d", myDTFI)
        End If
    End Function
    ''' <summary>
    ''' Parses yyyyMMdd. Non-numeric parts become 0, and the DateTime constructor then throws on
    ''' month or day 0.
    ''' </summary>
    Function stringtoDate(ByRef Datum As String) As Date
        Dim myDate As Date
        Dim myYear As Short, myMonth As Short, myDay As Short
        myDay = Val(Microsoft.VisualBasic.Right(Datum, 2))
        myMonth = Val(Microsoft.VisualBasic.Mid(Datum, 5, 2))
        myYear = Val(Microsoft.VisualBasic.Left(Datum, 4))
        myDate = New System.DateTime(myYear, myMonth, myDay)
        stringtoDate = myDate
    End Function

    ''' <summary>
    ''' Joins the selected items with ", ". With nothing selected, the trimming call errors, On
    ''' Error Resume Next skips it, and the result stays Nothing.
    ''' </summary>
    Function Plätze(ByVal List As ListBox) As String
        Dim i As Short
        On Error Resume Next
        For i = 0 To List.Items.Count - 1
            If List.GetSelected(i) Then Plätze += List.Items(i) & ", "
        Next
        Plätze = Microsoft.VisualBasic.Left(Plätze, Len(Plätze) - 2)
    End Function

    ''' <summary>
    ''' Without a pattern, every file directly in Pfad is deleted, and subfolders are left alone.
    ''' </summary>
    Sub LöschTempdateien(ByVal Pfad As String, Optional ByVal Pattern As String = Nothing)
        Dim Pattern1 As String = IIf(Pattern = Nothing, "*.*", Pattern)
        For Each Datei As String In My.Computer.FileSystem.GetFiles _
        (Pfad, FileIO.SearchOption.SearchTopLevelOnly, Pattern1)
            ' A file that cannot be deleted is skipped so the others are still removed. (Mono's
            ' My.Computer.FileSystem.DeleteFile with UIOption takes the file for a folder.)
            Try
                FileIO.FileSystem.DeleteFile _
            (Datei, UIOption.OnlyErrorDialogs, RecycleOption.DeletePermanently)
            Catch
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Flag 0 reads record 1 of GVX.dat into XSpAktuell. Any other Flag deletes the file first and
    ''' then writes XSpAktuell, so the file holds a single record.
    ''' </summary>
    Sub SpielerDatei(ByRef Flag As Short, ByRef XSpAktuell As SpielerTyp)
        Dim SpAktuell As New SpielerTyp
        Dim M As Integer
        If Flag <> 0 Then Tod("GVX.dat")
        M = FreeFile()
        FileOpen(M, "GVX.dat", OpenMode.Random, , , Len(SpAktuell))
        If Flag = 0 Then
            FileGet(M, SpAktuell, 1)
            XSpAktuell = SpAktuell
        Else
            FilePut(M, XSpAktuell, 1)
        End If
        FileClose(M)
    End Sub
    Function Art(ByRef SpArt As String) As String
        'SpArt(Z/S/P)
        Art = ""
        Select Case SpArt
            Case "S" : Art = "Stableford"
            Case "Z" : Art = res("59")
            Case "P" : Art = res("166")
        End Select
    End Function
    ''' <summary>
    ''' Trims trailing blanks and turns each remaining space into Chr(160), a non-breaking space.
    ''' Txt is ByRef, so the caller's string changes too.
    ''' </summary>
    Function Fuelle(ByRef Txt As String) As String
        Dim a As Short
        Txt = RTrim(Txt)
        Do
            a = InStr(Txt, " ")
            If a > 0 Then
                Mid(Txt, a, 1) = Chr(160)
            Else
                Exit Do
            End If
        Loop
        Return Txt
    End Function

    ''' <summary>
    ''' Spreads handicap strokes over 18 holes by stroke index (Schwierig). Example: Handi 20 gives
    ''' 2 strokes on index 1–2 and 1 stroke elsewhere. Handi -2 gives -1 on index 17–18.
    ''' </summary>
    Sub Handicap(ByVal Handi As Short, ByRef Schwierig() As Short, ByRef Striche() As Short)
        Dim Z As Short, Rest As Short, x As Short

        ' Values below -99 count as 0.
        If Handi < -99 Then Handi = 0
        Do While Handi >= 18
            Handi = Handi - 18
            Z += 1
        Loop
        For x = 0 To 17
            Striche(x) = Z
            Select Case Handi
                Case Is < 0
                    If Schwierig(x) >= (19 + Handi) Then Striche(x) -= 1
                Case Is > 0
                    If Schwierig(x) <= Handi Then Striche(x) += 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' With PNr &gt; 0, scans "PlatzOrd." &amp; File for the matching PNr and TurnierNr. Without a
    ''' match, the last record read is returned. Otherwise it reads record 1 of XPL.dat.
    ''' </summary>
    Sub HolePlatzFile(ByRef TurnierNr As Short, ByRef PNr As Short, ByRef XPlatz As PlatzZuordnungsTyp)
        Dim i2 As Long = FreeFile()
        Dim EpAktuell, EpLeer As PlatzZuordnungsTyp
        Dim Menge As Short

        If PNr > 0 Then
            FileOpen(i2, "PlatzOrd." & File, OpenMode.Random, , , Len(EpAktuell))
            For Menge = 1 To LOF(i2) / Len(EpAktuell)
                FileGet(i2, EpAktuell, Menge)
                If EpAktuell.PNr = PNr And EpAktuell.TurnierNr = TurnierNr Then Exit For
            Next
            FileClose(i2)
        Else
            FileOpen(i2, "XPL.dat", OpenMode.Random, , , Len(EpAktuell))
            FileGet(i2, EpAktuell, 1)
            FileClose(i2)
        End If
        XPlatz = EpAktuell
    End Sub

    ''' <summary>
    ''' Works like HolePlatzFile but reads PlatzOrd.dat and matches on PNr alone.
    ''' </summary>
    Sub HolePlatzDat(ByRef PNr As Short, ByRef XPlatz As PlatzZuordnungsTyp)
        Dim i2 As Long = FreeFile()
        Dim EpAktuell, EpLeer As PlatzZuordnungsTyp
        Dim Menge As Short
        '******** hole Platzzuordnung
        If PNr > 0 Then
            FileOpen(i2, "PlatzOrd.dat", OpenMode.Random, , , Len(EpAktuell))
            For Menge = 1 To LOF(i2) / Len(EpAktuell)
                FileGet(i2, EpAktuell, Menge)
                If EpAktuell.PNr = PNr Then Exit For
            Next
            FileClose(i2)
        Else
            FileOpen(i2, "XPL.dat", OpenMode.Random, , , Len(EpAktuell))
            FileGet(i2, EpAktuell, 1)
            FileClose(i2)
        End If
        XPlatz = EpAktuell
    End Sub


#End Region



End Module
