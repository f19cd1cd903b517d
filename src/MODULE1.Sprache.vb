' Converts course-order and hole-result strings between their German and English forms, looks up
' language-dependent resource texts, and provides tournament helpers for teams, rounding, ages and
' database updates. holeSprache reads the culture from the Divers table and sets Sprache ("D" or
' "E"), so it must run before res and the wandle… functions, which all branch on Sprache. Most
' database helpers share the module-level command and dataReader, so each closes its reader before
' the next query runs. HoleSpielerNrn uses commandC and its own reader instead.
Imports System.Data.OleDb
Imports System.Globalization

Partial Module MODULE1

    ''' <summary>
    ''' Returns True only for Turnierart 1, 2, 6 or 8; any other value leaves the default False.
    ''' </summary>
    Public Function Team_Einzel(Turnierart As Short) As Boolean
        If Turnierart = 1 Or Turnierart = 2 Or Turnierart = 6 Or Turnierart = 8 Then Team_Einzel = True
    End Function

    Public Function res(Key As String) As String
        ' For English the key gets the suffix "E", so key "433" is looked up as "433E"; German
        ' passes the bare key. RTrim strips trailing padding from the stored text.
        Dim Lng As String = IIf(Sprache = "D", "", Sprache) ' reader sucht mit default nach _D
        res = RTrim(reader.GetString(Key & Lng))
    End Function

    ''' <summary>
    ''' Splits the German text at "·" into segments and rebuilds each one in English. "A-Platz"
    ''' becomes "Course A" and "1. Neun·2. Neun" becomes "1. Nine·2. Nine". Euskirchen holds at most
    ''' three segments, so a fourth separator would run past its bounds.
    ''' </summary>
    Public Function wandlePlatzfolge(Platzfolge As String, Optional Kurz As Boolean = False) As String
        ' Wert 1. Nine / 2. Nine
        Dim i As Short, ix As Short = -1, PosAfterI As Short, Pos As Short, J() As String, Loch() As String, Auf() As String
        Dim Begrenzer As String, Euskirchen(2) As String, EusP1(2) As String, k As Integer, m As Integer
        Begrenzer = "·"
        ReDim J(3)
        J(0) = "A" : J(1) = "B" : J(2) = "C" : J(3) = "." : 'gilt auch für englische Version
        ReDim Loch(1), Auf(1)
        Loch(0) = "Platz" : Loch(1) = "Neun"
        Auf(0) = "Course" : Auf(1) = "Nine"
        wandlePlatzfolge = ""
        ' The short form drops the standard two-nine order entirely; this happens before the
        ' language check, so it applies to German too.
        If Kurz And RTrim(Platzfolge) = "1. Neun·2. Neun" Then
            wandlePlatzfolge = ""
            Exit Function
        End If
        If Sprache = "D" Then
            wandlePlatzfolge = RTrim(Platzfolge)
            Exit Function
        End If
        ' The appended separator ends the last segment, so the loop needs no special case after
        ' the final "·".
        Platzfolge = RTrim(Platzfolge) & Begrenzer
        PosAfterI = 1
        Do While True
            Pos = InStr(PosAfterI, Platzfolge, Begrenzer, CompareMethod.Binary)
            If Pos = 0 Then Exit Do
            ix += 1 : Euskirchen(ix) = Trim(Mid(Platzfolge, PosAfterI, Pos - PosAfterI))
            For i = 0 To UBound(J, 1)
                ' Text comparison ignores case, so the "a" inside "Platz" matches "A". In
                ' "A-Platz" that gives k=4, m=0 and EusP1="A".
                k = InStr(Euskirchen(ix), J(i), CompareMethod.Text)
                ' k>1 skips matches at the first character. For "1. Neun" the "." sits at position
                ' 3, so m=3 and the ordinal is kept.
                If k > 1 Then '     aber: 1., 2 .
                    m = i
                    If m = 3 Then
                        ' Keeps the leading digit and its dot, e.g. "1.".
                        EusP1(ix) = Left(Euskirchen(ix), 2)
                    Else
                        EusP1(ix) = J(i)
                    End If
                End If
            Next
            For i = 0 To UBound(Loch, 1)
                k = InStr(Euskirchen(ix), Loch(i), CompareMethod.Binary)
                If k > 1 Then ' aber Course: 
                    Euskirchen(ix) = Auf(i)
                    ' A letter (m 0–2) goes after the English word ("Course A"); an ordinal (m=3)
                    ' goes before it ("1. Nine"). m is not reset per segment, so a segment that
                    ' matches no J entry reuses the previous segment's choice.
                    If m < 3 Then
                        Euskirchen(ix) = Euskirchen(ix) & " " & EusP1(ix)
                    Else
                        Euskirchen(ix) = EusP1(ix) & " " & Euskirchen(ix)
                    End If
                End If
            Next

            PosAfterI = Pos + 1
        Loop
        For i = 0 To ix
            wandlePlatzfolge = wandlePlatzfolge & Euskirchen(i) : If i < ix Then wandlePlatzfolge = wandlePlatzfolge & Begrenzer
        Next

    End Function
    ''' <summary>
    ''' Mirror of wandlePlatzfolge: English "Course"/"Nine" segments are rebuilt with
    ''' "Platz"/"Neun", so "1. Nine" becomes "1. Neun". It has no short form. For German the trimmed
    ''' input is returned, and the join loop below does not run because ix stays -1.
    ''' </summary>
    Public Function wandlePlatzfolgeRück(Platzfolge As String) As String
        Dim Begrenzer As String
        Dim Pos As Short, PosAfterI As Short, J() As String, Loch() As String, Auf() As String, ix As Short = -1
        Dim Euskirchen(2) As String, EusP1(2) As String, m As Integer, k As Integer, i As Short
        ReDim Loch(1), Auf(1)
        Loch(0) = "Platz" : Loch(1) = "Neun"
        Auf(0) = "Course" : Auf(1) = "Nine"
        Begrenzer = "·"
        ReDim J(3)
        J(0) = "A" : J(1) = "B" : J(2) = "C" : J(3) = "." : 'gilt auch für englische Version
        wandlePlatzfolgeRück = ""
        If Sprache = "D" Then
            wandlePlatzfolgeRück = RTrim(Platzfolge)
        Else
            Platzfolge = RTrim(Platzfolge) & Begrenzer
            PosAfterI = 1
            Do While True
                Pos = InStr(PosAfterI, Platzfolge, Begrenzer, CompareMethod.Binary)
                If Pos = 0 Then Exit Do
                ix += 1 : Euskirchen(ix) = Trim(Mid(Platzfolge, PosAfterI, Pos - PosAfterI))
                For i = 0 To UBound(J, 1)
                    k = InStr(Euskirchen(ix), J(i), CompareMethod.Text)
                    If k > 1 Then ' In Englisch aber: 1., 2 .
                        m = i
                        If m = 3 Then
                            EusP1(ix) = Left(Euskirchen(ix), 2)
                        Else
                            EusP1(ix) = J(i)
                        End If
                    End If
                Next
                For i = 0 To UBound(Loch, 1)
                    k = InStr(Euskirchen(ix), Auf(i), CompareMethod.Binary)
                    If k > 1 Then
                        Euskirchen(ix) = Loch(i)
                        If m < 3 Then
                            Euskirchen(ix) = Euskirchen(ix) & " " & EusP1(ix)
                        Else
                            Euskirchen(ix) = EusP1(ix) & " " & Euskirchen(ix)
                        End If
                    End If
                Next

                PosAfterI = Pos + 1
            Loop
        End If
        For i = 0 To ix
            wandlePlatzfolgeRück = wandlePlatzfolgeRück & Euskirchen(i) : If i < ix Then wandlePlatzfolgeRück = wandlePlatzfolgeRück & Begrenzer
        Next

    End Function
    ''' <summary>
    ''' Turns an English hole result back into German: "Hole 5" becomes "Loch 5" and "3 up" becomes
    ''' "3 auf". Whatever PrüfString returns is the result when neither word occurs; a single blank
    ''' from it is returned at once. There is no Sprache check here.
    ''' </summary>
    Public Function wandleLochergebnisRück(Ergebnis As String) As String
        Dim i As Integer, posAfterLoch As Integer, Loch() As String, auf() As String, Fehld As String, res As Integer
        ReDim Loch(1), auf(1)
        Loch(0) = "Loch" : Loch(1) = "auf"
        auf(0) = "Hole" : auf(1) = "up"
        Fehld = PrüfString(Ergebnis)
        If Fehld = " " Then Return Fehld
        For i = 0 To UBound(auf, 1)
            posAfterLoch = InStr(Ergebnis, auf(i), CompareMethod.Binary)
            If posAfterLoch > 0 Then
                Select Case i
                    Case 0
                        ' Val reads the number after "Hole" and skips the blank, so "Hole 12"
                        ' gives 12.
                        res = Val(Mid(Ergebnis, posAfterLoch + Len(auf(i))))
                        Fehld = Loch(i) & " " & res.ToString
                    Case 1
                        ' For "3 up" the match is at position 3; Left gives "3 ", which Val reads
                        ' as 3.
                        res = Val(Left(Ergebnis, posAfterLoch - 1))
                        Fehld = res.ToString & " " & Loch(i)
                End Select
            End If
        Next
        wandleLochergebnisRück = Fehld
    End Function
    ''' <summary>
    ''' German-to-English counterpart: "Loch 12" becomes "Hole 12" and "2 auf" becomes "2 up".
    ''' Matching is case-sensitive. Text containing neither word comes back trimmed but otherwise
    ''' unchanged.
    ''' </summary>
    Public Function wandleLochergebnis(Ergebnis As String) As String
        Dim i As Integer, posAfterLoch As Integer, Loch() As String, auf() As String, Fehld As String, res As Integer
        ReDim Loch(1), auf(1)
        Loch(0) = "Loch" : Loch(1) = "auf"
        auf(0) = "Hole" : auf(1) = "up"
        Fehld = Trim(Ergebnis)
        If Sprache = "D" Or Fehld = "" Then Return Fehld
        For i = 0 To UBound(Loch, 1)
            posAfterLoch = InStr(Ergebnis, Loch(i), CompareMethod.Binary)
            If posAfterLoch > 0 Then
                Select Case i
                    Case 0
                        res = Val(Mid(Ergebnis, posAfterLoch + Len(Loch(i))))
                        Fehld = auf(i) & " " & res.ToString
                    Case 1
                        res = Val(Left(Ergebnis, posAfterLoch - 1))
                        Fehld = res.ToString & " " & auf(i)
                End Select
            End If
        Next
        wandleLochergebnis = Fehld
    End Function
    Public Function Bahnenzahl(Platzfolge As String) As Integer
        ' One course unless the order contains the "·" separator, e.g. "1. Neun·2. Neun" gives 2.
        Return IIf(InStr(Platzfolge, "·") > 0, 2, 1)
    End Function
    ''' <summary>
    ''' Finds the first team record containing SpielerNR0 and returns the other, non-zero player
    ''' numbers in Teampartner. SuLauf ends as the last filled index, or -1 if no record matches.
    ''' With FileNr = 0 the routine opens and closes TeamFile.dat itself; otherwise it reads the
    ''' caller's open file and leaves it open.
    ''' </summary>
    Public Sub holeTeampartner(ByRef SuLauf As Short, ByRef SpielerNR0 As Integer, ByRef Teampartner() As Integer, FileNr As Long)
        Dim TeamNeu As TeamNeutyp, FilNr As Integer = FreeFile(), ue As Integer, xx As Integer, yy As Integer, anzSu As Integer
        SuLauf = -1 '   (niemand gefunden)
        If FileNr = 0 Then
            FileOpen(FilNr, "TeamFile.dat", OpenMode.Random, , , Len(TeamNeu))
        Else
            FilNr = FileNr
        End If
        ' The file length divided by the record length gives the number of records to read.
        anzSu = LOF(FilNr) / Len(TeamNeu)
        For xx = 1 To anzSu
            FileGet(FilNr, TeamNeu, xx)
            For yy = 0 To 3
                If TeamNeu.SpNr(yy) = SpielerNR0 Then
                    For ue = 0 To 3
                        ' Teampartner grows by one slot per partner, so its old contents are kept
                        ' and it ends with exactly SuLauf+1 entries.
                        If TeamNeu.SpNr(ue) <> SpielerNR0 And TeamNeu.SpNr(ue) <> 0 Then SuLauf += 1 : ReDim Preserve Teampartner(SuLauf) : Teampartner(SuLauf) = TeamNeu.SpNr(ue)
                    Next : If FileNr = 0 Then FileClose(FilNr)
                    Exit Sub
                End If
            Next
        Next
        If FileNr = 0 Then FileClose(FilNr)
    End Sub
    ''' <summary>
    ''' Rounds to a multiple of Multi, with halves going up. For Multi = 10, Wert 23 gives a
    ''' threshold of 25 and a result of 20, while 25 and 27 give 30. Multi must not be zero.
    ''' </summary>
    Public Function RechtsHalbOffen(ByVal Wert As Single, ByVal Multi As Short) As Integer
        Dim NäheresMultiplum As Single, addMult As Short
        NäheresMultiplum = (CLng(Wert) \ Multi + 0.5) * Multi ' Wert = 23, Multiplikator = 10, NäheresMultiplum = 20
        addMult = IIf(Wert >= NäheresMultiplum, Multi, 0)     ' Wert = 17, analog, NäheresMultiplum = 30
        ' NäheresMultiplum mit diesem Wert: .5 = ok, 0 = addMult
        RechtsHalbOffen = (CLng(Wert) \ Multi * Multi + addMult)
    End Function
    ''' <summary>
    ''' Runs TeamHcp2001 once for each player of the current file and tournament, passing that
    ''' player alone in slot 0 and skipping the limit checks. The first result with Winkelt False
    ''' stops the loop, shows message 433 under title 115 and returns False; True means every row
    ''' passed.
    ''' </summary>
    Public Function PrüfeTeamliste() As Boolean
        Dim Rec As Long, kp As Single()
        Dim gf0 As Single
        Dim Winkelt As Boolean
        Dim SpielerNr(3) As Short, Gewicht(3) As Single, Geschl(3) As Short, Alter(3) As Short
        Dim GK As String, GK1 As String
        Dim Info As String, Wert1 As Short, Wert2 As Short, Wert3 As Short
        ReDim kp(3)
        command.CommandText = "Select Nr, Stamm, Geschlecht, XAlter from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
        dataReader = command.ExecuteReader
        While dataReader.Read()
            SpielerNr(0) = dataReader("Nr")
            Gewicht(0) = dataReader("Stamm")
            Geschl(0) = dataReader("Geschlecht")
            ' A missing XAlter counts as age 0.
            Alter(0) = IIf(Not System.DBNull.Value.Equals(dataReader("XAlter")), dataReader("XAlter"), 0) ' vorerst keine Altersprüfung
            gf0 = TeamHcp2001(Winkelt, 1, SpielerNr, Gewicht, kp, 0, Geschl, Alter, Info, Wert1, Wert2, Wert3, False, False, False) ' Team-Hcp-Limits nicht prüfen
            If Not Winkelt Then
                ' The shared reader is closed before the message so the command is free for later
                ' queries.
                dataReader.Close()
                GK = res("433")
                GK1 = res("115")
                Rec = MsgBox(GK, 64, GK1) ' TM © Meldung
                Exit Function
            End If
        End While
        dataReader.Close() : PrüfeTeamliste = True
    End Function
    ''' <summary>
    ''' If Divers has several rows, the last Kultur read wins; with no rows, Culture keeps its
    ''' earlier value. Any culture not starting with "de" selects English.
    ''' </summary>
    Public Sub holeSprache()
        command.CommandText = "SELECT Kultur" & " FROM Divers"
        dataReader = command.ExecuteReader
        While dataReader.Read() : Culture = dataReader("Kultur") : End While
        dataReader.Close()
        Sprache = IIf(Left(Culture, 2) = "de", "D", "E")
        myDTFI = New CultureInfo(Culture, False).DateTimeFormat
        ' A long time pattern containing "tt" means a 12-hour clock.
        AMPM = IIf(InStr(myDTFI.LongTimePattern, "tt") > 0, True, False)
        ' A 24-hour clock writes no designator after a time (" tt"); Mono's cultures still carry one.
        If Not AMPM Then myDTFI.AMDesignator = "" : myDTFI.PMDesignator = ""
    End Sub
    ''' <summary>
    ''' Checks only the newest VorgabenN entry for the player. If it is not later than the given
    ''' time, the routine deletes entries stamped exactly with that time, reads Stamm and Name from
    ''' Namelist, and writes that Stamm into Poolfile (by file and number) and into Pooldat (by
    ''' name).
    ''' </summary>
    Public Sub setzeStvgzurück(SpNr As Integer, DatumUhrzeit As DateTime)
        Dim myStechen As New Stechen, DatumUhr As String, früheresStvg As Boolean, neueStvg As Single, Name As String
        DatumUhr = DatumZeit(DatumUhrzeit)
        früheresStvg = False
        command.CommandText = "Select DatumUhr from VorgabenN Where SpNr = " & SpNr & " order by DatumUhr desc"
        dataReader = command.ExecuteReader
        While dataReader.Read()

            If dataReader("DatumUhr") <= DatumUhr Then früheresStvg = True
            ' Because of the descending sort, leaving after the first row means only the most
            ' recent entry decides.
            Exit While
        End While
        dataReader.Close()

        If früheresStvg Then ' lösche alle VorgabenN ab DatumUhr, hole neues Stvg von dem Zeitpunkt, setzte Poolfile
            command.CommandText = "Delete * From VorgabenN Where SpNr = " & SpNr & " and DatumUhr = ?"
            ' The command is shared, so parameters are cleared before and after use; leftovers
            ' would bind to the next query's "?" placeholders.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("DatumUhr", If(DatumUhr, ""))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
            command.CommandText = "Select Stamm, Name from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = " & SpNr ' Mehrfach-Einzel
            dataReader = command.ExecuteReader
            ' With several matching rows, the last one supplies Stamm and Name.
            While dataReader.Read()
                neueStvg = dataReader("Stamm")
                Name = RTrim(dataReader("Name"))
            End While
            dataReader.Close()
            command.CommandText = "UPDATE Poolfile set Stamm = " & KiPQ(neueStvg) & ", LastUpdate = '" & DatumUhrzeit & "' WHERE FileNR = " & Val(File) & " AND Nr = " & SpNr & ""
            command.ExecuteNonQuery()
            command.CommandText = "UPDATE Pooldat set Stamm = " & KiPQ(neueStvg) & ", LastUpdate = '" & DatumUhrzeit & "' WHERE Name = ?"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("Name", If(Name, ""))
            command.ExecuteNonQuery()
            command.Parameters.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Rounds to the nearest integer, deciding on the fractional part after it passes through its
    ''' text form and KiP. With foo equal to that fraction, 2.5 gives 3 and 2.4 gives 2, while -5.5
    ''' gives -5 and -5.6 gives -6, so exact halves move toward plus infinity.
    ''' </summary>
    Public Function cintKor(ByVal Wert As Single) As Integer
        Dim kk1 As String, Float As Single, foo As Single
        Float = Wert - Fix(Wert) : kk1 = Float.ToString
        foo = KiP(kk1, False) : ' Float = 0.5
        If Wert < 0 Then ' z.B. -5,5
            If Math.Abs(foo) > 0.5 Then ' foo = 0,49
                ' foo is negative here, so Math.Sign subtracts 1 and -5.6 becomes -6.
                cintKor = Fix(Wert) + 1 * Math.Sign(foo)
            Else
                cintKor = Fix(Wert)
            End If
        Else ' positiv
            If Math.Abs(foo) >= 0.5 Then ' foo = 0,49
                cintKor = Fix(Wert) + 1 * Math.Sign(foo)
            Else
                cintKor = Fix(Wert)
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills SpNr from index 1 upward with every Poolfile number of the current file, leaving index
    ''' 0 untouched. The array is not resized, so the caller must size it for all rows.
    ''' </summary>
    Public Sub HoleSpielerNrn(ByRef SpNr() As Short)
        Dim ix As Short = 0, dRec As OleDbDataReader
        commandC.CommandText = "Select Nr from Poolfile where FileNr = " & Val(File) & _
            ""
        dRec = commandC.ExecuteReader
        While dRec.Read()
            ix += 1
            SpNr(ix) = dRec("Nr")
        End While
        dRec.Close()
    End Sub
    ''' <summary>
    ''' Replaces each comma with "_" and each period with a blank, so "Abc, D." becomes "Abc_ D ".
    ''' The length never changes because Mid replaces in place.
    ''' </summary>
    Public Function SpNameHtm(DName As String) As String
        Dim idx As Short, pos As Short, a() = {",", "."}, b() = {"_", " "}, c As String
        c = DName
        For idx = 0 To 1
            Do
                pos = InStr(c, a(idx))
                If pos = 0 Then Exit Do
                Mid(c, pos, 1) = b(idx)
            Loop
        Next idx
        Return c
    End Function
    ''' <summary>
    ''' The year comes from a Date or from the first four characters of a string; any other type
    ''' leaves the year 0. Jahrgang 0 returns 0.
    ''' </summary>
    Public Function AltervonJahrgang(Jahrgang As Integer, Datum As Object) As Integer
        Dim iYear As Integer
        If Jahrgang = 0 Then AltervonJahrgang = 0 : Exit Function
        If TypeOf Datum Is Date Then iYear = Year(Datum)
        If TypeOf Datum Is String Then iYear = CInt(Left(Datum, 4))
        AltervonJahrgang = iYear - Jahrgang
    End Function
    ''' <summary>
    ''' Inverse of AltervonJahrgang: year minus age, with age 0 returning 0.
    ''' </summary>
    Public Function JahrgangvonAlter(Datum As Object, Alter As Integer) As Integer
        Dim iYear As Integer
        If Alter = 0 Then JahrgangvonAlter = 0 : Exit Function
        If TypeOf Datum Is Date Then iYear = Year(Datum)
        If TypeOf Datum Is String Then iYear = CInt(Left(Datum, 4))
        JahrgangvonAlter = iYear - Alter
    End Function
    ''' <summary>
    ''' True only when Eigner equals the single entry in the list.
    ''' </summary>
    Public Function EignerAusnahme() As Boolean
        Dim ElArr() As String, Found As Boolean = 0, ix As Integer
        ReDim ElArr(0)
        ElArr(0) = "Karl Beispiel"
        For ix = LBound(ElArr, 1) To UBound(ElArr, 1) ' wurde noch nicht geprüft!!
            If ElArr(ix) = Eigner Then Found = True
        Next
        EignerAusnahme = Found
    End Function
    ''' <summary>
    ''' Compares Lizenzname with eight fixed entries. On a match it shows texts 798 and 799 with the
    ''' name between the » and « characters under an information icon (64), and returns True.
    ''' </summary>
    Public Function EignerEx(Lizenzname As String) As Boolean
        Dim ElEx() As String, Txt As String, Ctl As String, Titel As String, Found As Boolean = 0, ix As Integer, erg As Long
        ReDim ElEx(7)
        ElEx(0) = "Hans Muster"
        ElEx(1) = "Otto Probemann"
        ElEx(2) = "A.-B. Exempel"
        ElEx(3) = "Sportfreunde Musterstadt 1900"
        ElEx(4) = "Probst Anton" : ElEx(5) = "Leer Martin" : ElEx(6) = "Lochspieler" : ElEx(7) = "Musterverein"
        For ix = 0 To UBound(ElEx, 1)
            If Lizenzname = ElEx(ix) Then
                Txt = res("798") & " " & Chr(187) & Lizenzname & Chr(171) & res("799")
                Ctl = 64 : Titel = "Master of Tournaments©"
                erg = MsgBox(Txt, Ctl, Titel)
                Found = True
            End If
        Next
        EignerEx = Found
    End Function
    Public Sub machMeldung(GesZeile As String, resNrStart As Integer, resNrEnde As Integer)
        Dim Fl As Integer
        ' Tod is called on the resource-named path first, whether or not GesZeile is blank.
        Tod(res(1135))
        If Trim(GesZeile) <> "" Then
            Fl = FreeFile()
            FileOpen(Fl, res(1135), OpenMode.Binary)
            ' Binary mode writes the text starting at byte 1, with no line ending added.
            FilePut(Fl, GesZeile, 1)
            FileClose(Fl)
            With FMeldung
                .Label1.Text = res(resNrStart)
                .Label2.Text = res(resNrEnde)
                .ShowDialog()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Text without ":" is treated as a comma list. Each entry is expanded through Langform_Alter,
    ''' the entries are joined with ", ", and text 145 plus ": " goes in front; "A,B" yields that
    ''' prefix followed by the long forms of A and B. Text that already contains ":" is returned
    ''' unchanged.
    ''' </summary>
    Public Function WertungAK(AkgesTxt As String) As String
        Dim WeLa As String
        If InStr(1, AkgesTxt, ":") = 0 Then
            Dim Pos As Integer, OldPos As Integer, ix As Integer, vs() As String, i As Integer, Komma As String
            ' A trailing comma ensures the loop also cuts out the last entry; vs(0) stays unused
            ' and the entries start at 1.
            If Right(AkgesTxt, 1) <> "," Then AkgesTxt = AkgesTxt & ","
            OldPos = 1 : ReDim vs(0)
            Do While True
                Pos = InStr(OldPos, AkgesTxt, ",")
                If Pos = 0 Then Exit Do
                ix += 1 : ReDim Preserve vs(ix)
                vs(ix) = Trim(Mid(AkgesTxt, OldPos, Pos - OldPos))
                OldPos = Pos + 1
            Loop
            For i = 1 To UBound(vs, 1)
                Komma = IIf(i = UBound(vs, 1), "", ", ")
                WeLa = WeLa & Langform_Alter(0, vs(i)) & Komma
            Next
            WeLa = res("145") & ": " & WeLa
        Else
            WeLa = AkgesTxt
        End If
        WertungAK = WeLa
    End Function
End Module
