' Builds a plain-text tournament header and formats result values for the form's lists.
' Schreibe_Txt reads record 1 of Datum.dat, the rows of Liste.dat ticked in Grid3 and the course
' records of PlatzOrd.dat, joins them with control texts into one string and writes it to Ü.txt.
' The Schreib* functions turn scores into text; values of 10000 or more in magnitude are codes
' that Multi brings to a common sign, so they print as NR, DQ or res(510). M_Vorbereitung appends
' ranked team rows to the shared M_Mannschaften array, SpielerDetails reads one player from the
' Namelist table, and Sortiere orders indices by rank.
Imports System.IO
Imports System.Data.OleDb
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix placed before the SchreibCSA text in the name line; it is only read here, so it holds
    ''' whatever was assigned elsewhere.
    ''' </summary>
    Private CSA_String As String

    ''' <summary>
    ''' Builds the text line by line, each ending in VBTrenn, and writes it as a whole at the end;
    ''' the SO argument is not read.
    ''' </summary>
    Public Sub Schreibe_Txt(ByVal SO As String)
        Dim ListeDat As ListeType
        Dim Datumdat As DatumTyp
        Dim PlatzOrdDat As PlatzZuordnungsTyp
        Dim CVS, Klasse As String
        Dim Farbe As String
        Dim Lauf1, Ende, LL, k, Start As Short
        Dim TrennungDiagonal As String
        Dim TrennungHorizontal As String
        Dim NameZeile, Zeile, Appendix, Platzname As String
        Dim Anzahl As Short
        Dim AnzahlPlatz As Short
        Dim PlatzNr(0) As Short
        Dim Filedown() As Integer
        Dim Fileup() As Integer

        TrennungHorizontal = "     "
        TrennungDiagonal = res(512) & " "

        LL = FreeFile()
        ' Datum.dat is read as one fixed-length record; only record 1 is used.
        FileOpen(LL, "Datum.dat", OpenMode.Random, , , Len(Datumdat))
        FileGet(LL, Datumdat, 1)
        FileClose(LL)

        ' For team events the label before the scoring text comes from the gender combo, falling
        ' back to res(546) when its first entry is chosen.
        If Datumdat.Mannschaft Then
            If ComboGeschlecht.SelectedIndex = 0 Then
                TrennungDiagonal = res(546) & ": "
            Else
                TrennungDiagonal = ComboGeschlecht.Text & ": "
            End If
        End If
        CVS = AnalysiereWertung(LabelS(5).Text)
        Klasse = ComboKlasse.Text

        CVS = TurnierName() & " - " & RTrim(Datumdat.Turnier) & VBTrenn & TrennungDiagonal & CVS & " " & res(547) & " " & SchreibDat(Datumdat.Datum, False) & VBTrenn

        ' Hole count for the header, e.g. "18" plus res(548) for a full round.
        Zeile = IIf(Datumdat._9Lochturnier, "9", "18")
        ' Appendix decides later whether buffer zone lines are added, because only the res(40)
        ' case gets them.
        If ComboWertung.SelectedIndex = 1 And (Datumdat.Turnierart = 0 Or Team_Einzel(Datumdat.Turnierart)) Then
            Appendix = res(40)
            ' The date is compared with an eight-digit year-month-day literal, so the CSA name
            ' line only appears for events dated before 2016.
            If Datumdat.Datum < "20160101" Then
                NameZeile = IIf(Datumdat.vw, CSA_String & SchreibCSA(Datumdat.Datum, Datumdat.CSA, False), "")
            Else
                NameZeile = ""
            End If
        Else
            Appendix = Turnierart(Datumdat.Turnierart, Nothing)
            NameZeile = ""
        End If
        CVS = CVS & Appendix & " - " & Zeile & " " & res(548) & " - " & LabelS(3).Text & VBTrenn
        Zeile = IIf(Datumdat.vw = True, res(549), res(550))
        CVS = CVS & Zeile & VBTrenn
        CVS = CVS & NameZeile & VBTrenn
        CVS = CVS & Klasse & " " & Wertung() & VBTrenn
        Select Case ComboGeschlecht.SelectedIndex
            Case 0 : Zeile = res(142)
            Case 1 : Zeile = res(143)
            Case 2 : Zeile = res(144)
        End Select

        If Datumdat.Mannschaft Then
            CVS = CVS & Art(SpArt) & VBTrenn
        Else
            CVS = CVS & res(151) & ": " & Zeile & " - " & WertungAK(RTrim(LabelS(4).Text)) & VBTrenn
        End If

        LL = FreeFile()
        FileOpen(LL, "Liste.dat", OpenMode.Random, , , Len(ListeDat))
        ' Record count equals file length divided by record size; record n matches Grid3 row n-1.
        Ende = CShort(LOF(LL) / Len(ListeDat))
        For Lauf1 = 1 To Ende
            FileGet(LL, ListeDat, Lauf1)
            If Grid3.Item(0, Lauf1 - 1).Tag = "C" Then
                AnzahlPlatz = AnzahlPlatz + 1
                ' PlatzNr is filled from index 1 upward; index 0 stays unused.
                ReDim Preserve PlatzNr(AnzahlPlatz)
                PlatzNr(AnzahlPlatz) = ListeDat.PlatzNr
            End If
        Next Lauf1
        FileClose(LL)

        FileOpen(LL, "PlatzOrd.dat", OpenMode.Random, , , Len(PlatzOrdDat))
        ' With no ticked rows every course record is written; otherwise only courses whose PNr
        ' matches a ticked row.
        If AnzahlPlatz = 0 Then
            Anzahl = CShort(LOF(LL) / Len(PlatzOrdDat))
            For Lauf1 = 1 To Anzahl
                FileGet(LL, PlatzOrdDat, Lauf1)
                Zeile = IIf(PlatzOrdDat.AbschlagGeschlecht = 0, res(171) & ":", res(170) & ":")
                Farbe = Schreib_Farbe(PlatzOrdDat.Farbe, False)
                Zeile = "Platz=" & RTrim(PlatzOrdDat.Name) & TrennungHorizontal & "Par: " & PlatzOrdDat.PPar.ToString & TrennungHorizontal & "Slope: " & PlatzOrdDat.Slope.ToString & TrennungHorizontal & "Course rating: " & Format(PlatzOrdDat.CR, "0.0") & TrennungHorizontal & Zeile & " " & Farbe
                CVS = CVS & Zeile & VBTrenn
            Next Lauf1
        Else
            ' The course file is scanned once per ticked row, so lines follow grid order and a
            ' course ticked twice is written twice.
            For Lauf1 = 1 To AnzahlPlatz
                Anzahl = CShort(LOF(LL) / Len(PlatzOrdDat))
                For k = 1 To Anzahl
                    FileGet(LL, PlatzOrdDat, k)
                    If PlatzNr(Lauf1) = PlatzOrdDat.PNr Then
                        Zeile = IIf(PlatzOrdDat.AbschlagGeschlecht = 0, res(171) & ":", res(170) & ":")
                        Farbe = Schreib_Farbe(PlatzOrdDat.Farbe, False)
                        Zeile = "Platz=" & RTrim(PlatzOrdDat.Name) & TrennungHorizontal & "Par: " & PlatzOrdDat.PPar.ToString & TrennungHorizontal & "Slope: " & PlatzOrdDat.Slope.ToString & TrennungHorizontal & "Course rating: " & Format(PlatzOrdDat.CR, "0.0") & TrennungHorizontal & Zeile & " " & Farbe
                        CVS = CVS & Zeile & VBTrenn
                    End If
                Next k
            Next Lauf1
        End If

        ' Buffer zone lines need the res(40) scoring, a date from 2012 on and vw set.
        If Appendix = res(40) And Datumdat.Datum >= "20120101" And Datumdat.vw Then
            ' A CSA of -1000 counts as 0; e.g. CSA 2 gives an upper bound Ende of 38.
            Lauf1 = IIf(Datumdat.CSA = -1000, 0, Datumdat.CSA)
            Ende = 36 + Lauf1

            If Datumdat._9Lochturnier Then
                Filedown = Einstellung.BZdown9
                Fileup = Einstellung.BZup9
            Else
                Filedown = Einstellung.BZdown18
                Fileup = Einstellung.BZup18
            End If
            ' Classes with a zero Filedown entry are skipped; the lower bound is Ende minus
            ' Schonschlag for that class, and the class limit is shown divided by ten, so 265
            ' prints as 26.5.
            For Start = 0 To UBound(Einstellung.Klasse)
                If Filedown(Start) > 0 Then
                    Zeile = CStr(Ende - Schonschlag(Einstellung.Klasse(Start), Fileup, Filedown))
                    Zeile = "Pufferzone=" & res(551) & " " & (Start + 1).ToString & " " & res(552) & " " & Format(Einstellung.Klasse(Start) / 10, "0.0") & ":" & vbTab & "(" & Zeile & "-" & Ende.ToString & ")"
                    CVS = CVS & Zeile & VBTrenn
                End If
            Next Start
        End If
        FileClose(LL)

        Platzname = "Ü.txt"
        Tod(Platzname)
        FileOpen(LL, "Ü.txt", OpenMode.Binary)
        ' The whole text is written starting at byte 1 of the file.
        FilePut(LL, CVS, 1, False)
        FileClose(LL)
    End Sub

    ''' <summary>
    ''' Returns 1 for "Z" and -1 otherwise, so the special codes match 10000, 10100 or 10200
    ''' whatever their stored sign.
    ''' </summary>
    Public Function Multi(ByRef SpArt As String) As Short
        Return IIf(SpArt = "Z", 1, -1)
    End Function

    ''' <summary>
    ''' Formats one score of a row; Treffer reports whether a special code was met instead of a
    ''' number.
    ''' </summary>
    Private Function SchreibEinzel(ByRef Einzel As Single, Start As Short, Ende As Short, j As Short, ByRef SpArt As String, ByRef Treffer As Boolean) As String
        Dim Vorzeichen As String
        SchreibEinzel = ""
        Treffer = False
        If Math.Abs(Einzel) < 10000 Then
            ' Whole numbers use the pattern "0", others "0.0"; the sign is a literal prefix and
            ' only the absolute value is formatted, e.g. -3 after the first column gives " - 3"
            ' and 2.5 in the first column gives "2.5".
            If Int(Einzel) = Einzel Then
                Vorzeichen = IIf(Einzel < 0, " - 0", " + 0")
                If j = Start And Einzel >= 0 Then Vorzeichen = "0"
            Else
                Vorzeichen = IIf(Einzel < 0, " - 0.0", " + 0.0")
                If j = Start And Einzel >= 0 Then Vorzeichen = "0.0"
            End If
            SchreibEinzel = Format(Math.Abs(Einzel), Vorzeichen)
        Else
            Treffer = True
            ' The separator is dropped only when j is 1, not when j equals Start; unknown codes
            ' leave the result empty.
            Vorzeichen = IIf(j = 1, "", " + ")
            Select Case Einzel * Multi(SpArt)
                Case 10000 : SchreibEinzel = Vorzeichen & "NR"
                Case 10100 : SchreibEinzel = Vorzeichen & "DQ"
                Case 10200 : SchreibEinzel = Vorzeichen & res(510)
            End Select
        End If
    End Function

    ''' <summary>
    ''' With mitVor, non-negative values get a "+" and one decimal, e.g. 4 gives "+4.0" while -2.5
    ''' gives "-2.5"; without it the value is written unformatted.
    ''' </summary>
    Private Function SchreibMannschaft(MErgebnis As Single, mitVor As Boolean) As String
        Dim Vorzeichen As String
        Dim p_Vorzeichen As Single
        SchreibMannschaft = ""

        If Math.Abs(MErgebnis) < 10000 Then
            If mitVor Then
                Vorzeichen = IIf(MErgebnis < 0, "", "+")
                SchreibMannschaft = Format(MErgebnis, Vorzeichen & "0.0")
            Else
                SchreibMannschaft = MErgebnis.ToString
            End If
        Else
            ' Uses the form's SpArt field and takes the absolute value, so either sign of a code
            ' maps to the same text.
            p_Vorzeichen = Math.Abs(MErgebnis * Multi(SpArt))
            Select Case p_Vorzeichen
                Case 10000 : SchreibMannschaft = "NR"
                Case 10100 : SchreibMannschaft = "DQ"
                Case 10200 : SchreibMannschaft = res(510)
            End Select
        End If
    End Function

    Private Function SchreibEinzelUngültig(ByRef Einzel As Single, Start As Short, Ende As Short, j As Short, ByRef SpArt As String) As String
        SchreibEinzelUngültig = ""
        Dim GB As String
        ' GB stays empty for the first column and is ", " for later ones, building a
        ' comma-separated list; values of j outside Start..Ende also get no separator.
        Select Case j
            Case Start
            Case Start + 1 To Ende : GB = ", "
        End Select

        If Math.Abs(Einzel) < 10000 Then
            SchreibEinzelUngültig = GB & Einzel.ToString
        Else
            Select Case Einzel * Multi(SpArt)
                Case 10000 : SchreibEinzelUngültig = GB & "NR"
                Case 10100 : SchreibEinzelUngültig = GB & "DQ"
                Case 10200 : SchreibEinzelUngültig = GB & res(510)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Appends AnzahlMannschaft rows after the current M_Anzahl; Laufalt maps rank Lauf to the team
    ''' index used by the name and number arrays.
    ''' </summary>
    Private Sub M_Vorbereitung(crresult As Boolean, ByRef Wertungsart As String, ByRef AnzahlMannschaft As Short, ByRef GesErgebnis() As Single, ByRef GesErgebniscr() As Single, ByRef Laufalt() As Short, ByRef Mannschaftsname() As String, MannschaftNr() As Short)
        Dim Lauf As Short
        For Lauf = 1 To AnzahlMannschaft
            M_Anzahl = M_Anzahl + 1
            ReDim Preserve M_Mannschaften(M_Anzahl)
            With M_Mannschaften(M_Anzahl)
                .Wertung = "M"
                .Nr = MannschaftNr(Laufalt(Lauf))
                .Rang = Lauf.ToString
                .Z1 = Mannschaftsname(Laufalt(Lauf))
                ' Whichever total was sorted is indexed by rank, the other by team index: in the
                ' res(187) cr case GesErgebniscr is by rank, otherwise GesErgebnis is.
                If Wertungsart = res(187) And crresult Then
                    .Z7 = SchreibMannschaft(GesErgebnis(Laufalt(Lauf)), False)
                    .Z8 = SchreibMannschaft(GesErgebniscr(Lauf), True)
                Else
                    .Z7 = SchreibMannschaft(GesErgebnis(Lauf), False)
                    .Z8 = SchreibMannschaft(GesErgebniscr(Laufalt(Lauf)), True)
                End If

                .Klasse = Strings.Left(Wertungsart, 1)
            End With
        Next Lauf
    End Sub

    Public Sub SpielerDetails(ByRef SpNr As Short, ByRef SpielerName As String, ByRef Spielerclub As String, ByRef StatusPro As Boolean)
        Dim RC As OleDbDataReader
        Dim Old_Name As String
        Dim Vorname As String
        Dim Nachname As String

        ' Defaults remain when no row matches the file, tournament and player number.
        SpielerName = "--"
        Spielerclub = "--"
        StatusPro = False

        With commandC
            .CommandText = "Select Name, Club, Pro from Namelist where FileNr = " &
            Val(File) & " and TurnierNr = " & TurnAktuellNr & "" &
            " and Nr = " & SpNr & ""
            RC = .ExecuteReader
        End With
        Try
        ' If several rows match, the last one wins.
        Do While RC.Read
            Old_Name = RTrim(RC("Name"))
            ' Names are stored as "Surname, First name" and split at the first comma, skipping the
            ' comma and the following character; e.g. "Doe, Jane" gives "Jane Doe".
            Nachname = Strings.Left(Old_Name, InStr(Old_Name, _
            ",", CompareMethod.Binary) - 1)
            Vorname = Trim(Strings.Right(Old_Name, Len(Old_Name) - _
            InStr(Old_Name, ",", CompareMethod.Binary) - 1))
            SpielerName = Vorname & " " & Nachname
            Spielerclub = RTrim(RC("Club"))
            StatusPro = RC("Pro")
        Loop
        Finally
            ' The reader is closed even if a field conversion throws.
            RC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes into Laufneu the first Anzahl entries of Laufalt ordered by rank in Gerangte;
    ''' unranked entries (rank 0 or less) go last.
    ''' </summary>
    Public Sub Sortiere(ByRef Lauf As Short, ByRef Anzahl As Short, ByRef Laufalt() As Short, ByRef Gerangte() As Short, ByRef Laufneu() As Short)
        Dim Aussen, Innen As Short
        Dim Verschoben() As Short
        Dim Summe, Min, Min_alt As Short

        ' Min_alt ends as the largest index in Laufalt(1..Lauf), so Verschoben can be indexed
        ' directly by those indices.
        For Aussen = 1 To Lauf
            If Laufalt(Aussen) > Min_alt Then Min_alt = Laufalt(Aussen)
        Next Aussen
        ReDim Verschoben(Min_alt)
        For Aussen = 1 To Lauf
            ' Unranked entries get 9998 so they sort after every real rank but before 9999, the
            ' mark for already placed entries.
            Verschoben(Laufalt(Aussen)) = IIf(CInt(Gerangte(Laufalt(Aussen))) > 0, Gerangte(Laufalt(Aussen)), 9998)
        Next Aussen

        ' Selection sort: start with the Aussen entry and take any other with a smaller positive
        ' value; e.g. Laufalt (5,2,7) with ranks 3, 0 and 1 yields 7, 5, 2.
        For Aussen = 1 To Anzahl
            Summe = Aussen
            Min = Verschoben(Laufalt(Aussen))
            For Innen = 1 To Anzahl
                If Not Aussen = Innen Then
                    If Verschoben(Laufalt(Innen)) < Min And Verschoben(Laufalt(Innen)) > 0 Then
                        Min = Verschoben(Laufalt(Innen))
                        Summe = Innen
                    End If
                End If
            Next Innen
            Laufneu(Aussen) = Laufalt(Summe)
            ' Marking the chosen entry 9999 keeps it from being picked again in later passes.
            Verschoben(Laufalt(Summe)) = 9999
        Next Aussen
    End Sub
End Class
