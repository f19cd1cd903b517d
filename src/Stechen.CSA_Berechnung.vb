' Computes a correction value for a played round from the records in Spiel.dat and the first
' record of Datum.dat, in three variants. Each variant walks every Spiel.dat record, sorts
' participants into bands by ten times Rang.Stamm, and counts how many reached a band's points
' threshold. It then turns these counts into Wert_CSA and returns the counted participants in the
' second ByRef argument. The oldest variant counts through Klassenzugehörigkeit and looks its
' limits up in CSA_Tab through the shared command and dataReader, while the 2012 and 2014 variants
' compute limits from a binomial mean and spread and round them with GanzeZahl. With MitText set,
' each variant writes its intermediate values as one line to Csa.txt.
Partial Friend Class Stechen
    ''' <summary>
    ''' Counts participants into three bands, then, for dates from 2007 through 2011 with enough
    ''' participants, looks up five limits in CSA_Tab for the band percentages and compares the
    ''' winners' percentage against them. SuKl1 receives the band total even when the date rules end
    ''' the method early.
    ''' </summary>
    Public Sub CSA_Berechnung(ByRef Wert_CSA As Short, ByRef SuKl1 As Short, Optional ByVal MitText As Boolean = False)
        Dim Klasse(3) As Short
        Dim Prozent(3) As Short
        Dim ab As Short
        Dim summe_prozent As Short = 0
        Dim Text_Datei As Integer
        Dim Klassenwert As Short
        Dim Frei As Single
        Dim StbfGewinner As Short

        Dim Datentyp As DatumTyp
        Dim Index As Short
        Dim Anz_Datensaetze As Short
        Dim Rang As Rangtyp

        Dim Auf_Klass(3) As Single      '' Aufteilungv klasse

        ' Both outputs are cleared first, so every early Exit Sub returns Wert_CSA as 0.
        Wert_CSA = 0
        SuKl1 = 0

        Tod("Csa.txt")
        If Not Exists("Spiel.dat") Then
            Exit Sub
        End If
        Text_Datei = FreeFile()
        ' Record 1 of Datum.dat holds the date string used for the date cutoffs; the handle is
        ' closed here and its number reused for Spiel.dat.
        FileOpen(Text_Datei, "Datum.dat", OpenMode.Random, , , Len(Datentyp))
        FileGet(Text_Datei, Datentyp, 1)
        FileClose(Text_Datei)
        ' The record count is the file length divided by the fixed size of Rangtyp; Random-mode
        ' records are numbered from 1, matching the loop start.
        Anz_Datensaetze = FileLen("Spiel.dat") / Len(Rang)           '' Anzahl Datensätze
        FileOpen(Text_Datei, "Spiel.dat", OpenMode.Random, , , Len(Rang)) '' Dateiöffnung
        For Index = 1 To Anz_Datensaetze
            FileGet(Text_Datei, Rang, CInt(Index))
            If (Rang.NR < 5000) And (Rang.NR > 0) Then
                ' Klasse is an array, so the increments made by Klassenzugehörigkeit land in this
                ' local array even though that parameter is ByVal; StbfGewinner accumulates
                ' through ByRef.
                Klassenzugehörigkeit(Datentyp.Datum, Rang.Status, Rang.GewNettoPkt, Klasse, CShort(Rang.Stamm * 10), StbfGewinner)
            End If
        Next Index
        FileClose(Text_Datei)
        ' Element 0 of Klasse is never filled; the bands are 1 to 3.
        For ab = 1 To 3
            summe_prozent = summe_prozent + Klasse(ab)
        Next ab
        SuKl1 = summe_prozent
        ' Datum is compared as a string, which orders correctly for equal-length yyyymmdd values:
        ' "20090615" falls under the third case and needs at least 15 participants, while dates
        ' before 2007 or from 2012 on return with Wert_CSA 0.
        Select Case Datentyp.Datum
            Case Is < "20070101"
                Exit Sub
            Case Is < "20080101"      '' Entspricht Wechsel auf 17 Runden
                If summe_prozent < 10 Then Exit Sub
            Case Is < "20120101"   '' Entspricht Wechsel auf 16 Runden
                If summe_prozent < 15 Then Exit Sub
            Case Else
                Exit Sub
        End Select
        Dim i_v As Short = 0
        If summe_prozent > 0 Then
            ' The table key is 30 for more than 30 participants and 0 otherwise, so only these two
            ' participant rows are ever looked up.
            If (summe_prozent > 30) Then i_v = 30
            ' Frei is the raw winner share and is only written to the text file; Klassenwert is
            ' the same share in percent, passed through RechtsHalbOffen.
            Frei = StbfGewinner / summe_prozent
            Klassenwert = RechtsHalbOffen(StbfGewinner / summe_prozent * 100, 1)
            ' Band 3 takes what remains of 100 percent and of 1 after bands 1 and 2, so the three
            ' shares add up to the whole despite the rounding of the first two. Example: 8, 7 and
            ' 5 participants of 20 give Auf_Klass 0.4, 0.35 and 0.25.
            Prozent(3) = 100
            Auf_Klass(3) = 1
            For Klasse_Index As Short = 1 To 2
                Auf_Klass(Klasse_Index) = Klasse(Klasse_Index) / summe_prozent
                Auf_Klass(3) = Auf_Klass(3) - Auf_Klass(Klasse_Index)
                Prozent(Klasse_Index) = RechtsHalbOffen(Klasse(Klasse_Index) / summe_prozent * 100, 10)
                Prozent(3) = Prozent(3) - Prozent(Klasse_Index)
            Next Klasse_Index
            command.Parameters.Clear()
            ' Only the 2007 rows are queried, whatever accepted date was read. The question marks
            ' are positional, so parameters are added in the same order as they appear in the
            ' WHERE clause.
            command.CommandText = "SELECT Grenze1, Grenze2, Grenze3, Grenze4, Grenze5 FROM CSA_Tab WHERE Jahr = 2007 and " & "Teilnehmer = ? and Prozent1 = ? and " & "Prozent2 = ? and Prozent3 = ?"
            command.Parameters.AddWithValue("@Teilnehmer", CInt(i_v))
            command.Parameters.AddWithValue("@Prozent1", CInt(Prozent(1)))
            command.Parameters.AddWithValue("@Prozent2", CInt(Prozent(2)))
            command.Parameters.AddWithValue("@Prozent3", CInt(Prozent(3)))
            dataReader = command.ExecuteReader()
            ' If no row matches the key, Wert_CSA stays 0.
            If dataReader.Read() Then
                ' Cases are tested top down and the first limit not below Klassenwert decides, so
                ' the limits must rise from Grenze1 to Grenze5; a share above Grenze5 gives -1.
                Select Case Klassenwert
                    Case Is <= dataReader("Grenze1") : Wert_CSA = +33
                    Case Is <= dataReader("Grenze2") : Wert_CSA = +3
                    Case Is <= dataReader("Grenze3") : Wert_CSA = +2
                    Case Is <= dataReader("Grenze4") : Wert_CSA = +1
                    Case Is <= dataReader("Grenze5") : Wert_CSA = 0
                    Case Else : Wert_CSA = -1
                End Select
            End If
            ' The reader is closed and the parameters cleared so the shared command can be used
            ' again by other methods.
            dataReader.Close()
            command.Parameters.Clear()
        End If

        ' Early exits skip this block, so the text file is written only when the date and
        ' participant checks passed.
        If MitText Then
            FileOpen(Text_Datei, "Csa.txt", OpenMode.Output)
            WriteLine(Text_Datei, Datentyp.Datum, summe_prozent, StbfGewinner, Frei, Klassenwert, Klasse(1), Klasse(2), Klasse(3), Auf_Klass(1), Auf_Klass(2), Auf_Klass(3), Prozent(1), Prozent(2), Prozent(3), Wert_CSA)
            FileClose(Text_Datei)
        End If
    End Sub

    ''' <summary>
    ''' Counts participants into four bands, each with its own points threshold (35, 34, 33, 32),
    ''' and compares how many reached it with five limits of the form mu + b * Sigma + constant,
    ''' where mu and Sigma are the mean and standard deviation of a binomial count. There is no date
    ''' rule; at least 10 counted participants are required.
    ''' </summary>
    Public Sub CBA_Berechnung2012(ByRef Wert_CSA As Short, ByRef SuKl As Short, Optional ByVal MitText As Boolean = False)
        Const CBPI As Short = 1
        Const CBPII As Short = 1
        Const CBPIII As Short = 1
        Const CBPIV As Short = 1
        Const CBPV As Short = 0
        Dim Schüler_Kl1 As Short = 0
        Dim Schüler_Kl2 As Short = 0
        Dim Schüler_Kl3 As Short = 0
        Dim Schüler_Kl4 As Short = 0
        Dim Anzahl_Schueler_aller_Klassen As Short
        Dim Klasse1 As Short = 0
        Dim Klasse2 As Short = 0
        Dim Klasse3 As Short = 0
        Dim Klasse4 As Short = 0
        Dim Sa_Stbf_Kl1_4 As Short
        Dim a1 As Single = 0.43
        Dim a2 As Single = 0.35
        Dim a3 As Single = 0.35
        Dim a4 As Single = 0.41
        Dim sigma4 As Double
        Dim sigma3 As Double
        Dim sigma2 As Double
        Dim sigma1 As Double
        Dim sigma5 As Double
        Dim b0_2008 As Single = -4.36
        Dim b0_2007 As Single = -3.56
        Dim b0_2006 As Single = -2.76
        Dim b0_2005 As Single = -1.96
        Dim b0_2004 As Single = 3.5
        Dim mu As Double
        Dim Sigma As Double
        Dim CSA_04_4 As Double
        Dim CSA_04_3 As Double
        Dim CSA_04_2 As Double
        Dim CSA_04_1 As Double
        Dim CSA_04_5 As Double
        Dim CSA_04_4_neu As Integer
        Dim CSA_04_3_neu As Integer
        Dim CSA_04_2_neu As Integer
        Dim CSA_04_1_neu As Integer
        Dim CSA_04_5_neu As Integer
        Dim CSA_Grenze As Integer
        Dim CSA_Grenze2 As Integer
        Dim CSA_Grenze3 As Integer
        Dim CSA_Grenze4 As Integer
        Dim CSA_Grenze5 As Integer
        Dim Text_Datei As Integer
        Dim Index As Short
        Dim Datentyp As DatumTyp
        Dim Anz_Datensaetze As Short
        Dim Rang As Rangtyp

        Wert_CSA = 0
        SuKl = 0

        Tod("Csa.txt")
        If Not Exists("Spiel.dat") Then Exit Sub

        Text_Datei = FreeFile()
        FileOpen(Text_Datei, "Datum.dat", OpenMode.Random, , , Len(Datentyp))
        FileGet(Text_Datei, Datentyp, 1)
        FileClose(Text_Datei)
        Anz_Datensaetze = FileLen("Spiel.dat") / Len(Rang) ' Anzahl Datensätze
        FileOpen(Text_Datei, "Spiel.dat", OpenMode.Random, , , Len(Rang)) ' Dateiöffnung
        For Index = 1 To Anz_Datensaetze
            FileGet(Text_Datei, Rang, CInt(Index))

            ' Status 3 and numbers outside 1 to 4999 are skipped; band values above 264 match no
            ' case and are not counted at all, not even in SuKl.
            If (Rang.NR < 5000) And (Rang.NR > 0) And Not (Rang.Status = 3) Then
                Select Case CInt(Rang.Stamm * 10)
                    Case Is <= 44
                        Schüler_Kl1 = Schüler_Kl1 + 1
                        If (Rang.GewNettoPkt >= 35) Then Klasse1 = Klasse1 + 1
                    Case Is <= 114
                        Schüler_Kl2 = Schüler_Kl2 + 1
                        If (Rang.GewNettoPkt >= 34) Then Klasse2 = Klasse2 + 1
                    Case Is <= 184
                        Schüler_Kl3 = Schüler_Kl3 + 1
                        If (Rang.GewNettoPkt >= 33) Then Klasse3 = Klasse3 + 1
                    Case Is <= 264
                        Schüler_Kl4 = Schüler_Kl4 + 1
                        If (Rang.GewNettoPkt >= 32) Then Klasse4 = Klasse4 + 1
                End Select
            End If
        Next Index
        FileClose(Text_Datei)
        Anzahl_Schueler_aller_Klassen = Schüler_Kl1 + Schüler_Kl2 + Schüler_Kl3 + Schüler_Kl4
        SuKl = Anzahl_Schueler_aller_Klassen
        If Anzahl_Schueler_aller_Klassen >= 10 Then
            Sa_Stbf_Kl1_4 = Klasse1 + Klasse2 + Klasse3 + Klasse4
            ' Each band's share is weighted by its a factor, making sigma5 the expected hit rate
            ' per participant, mu the expected count and Sigma its spread. Sigma is positive here
            ' because at least 10 participants are counted and every weight lies between 0 and 1.
            sigma1 = a1 * (Schüler_Kl1 / Anzahl_Schueler_aller_Klassen)
            sigma2 = a2 * (Schüler_Kl2 / Anzahl_Schueler_aller_Klassen)
            sigma3 = a3 * (Schüler_Kl3 / Anzahl_Schueler_aller_Klassen)
            sigma4 = a4 * (Schüler_Kl4 / Anzahl_Schueler_aller_Klassen)
            sigma5 = sigma1 + sigma2 + sigma3 + sigma4
            mu = sigma5 * Anzahl_Schueler_aller_Klassen
            Sigma = System.Math.Sqrt(Anzahl_Schueler_aller_Klassen * sigma5 * (1 - sigma5))
            ' Example: 20 participants all in band 2 give sigma5 0.35, mu 7 and Sigma about 2.133,
            ' so the raw limits 1 to 5 are about -1.30, 0.41, 2.11, 3.82 and 14.47, rounding to
            ' -1, 0, 2, 4 and 14.
            CSA_04_5 = mu + b0_2004 * Sigma + CBPV
            CSA_04_4 = mu + b0_2005 * Sigma + CBPIV
            CSA_04_3 = mu + b0_2006 * Sigma + CBPIII
            CSA_04_2 = mu + b0_2007 * Sigma + CBPII
            CSA_04_1 = mu + b0_2008 * Sigma + CBPI
            CSA_04_5_neu = GanzeZahl(CSA_04_5)
            CSA_04_4_neu = GanzeZahl(CSA_04_4)
            CSA_04_3_neu = GanzeZahl(CSA_04_3)
            CSA_04_2_neu = GanzeZahl(CSA_04_2)
            CSA_04_1_neu = GanzeZahl(CSA_04_1)
            CSA_Grenze = CSA_04_1_neu
            CSA_Grenze2 = CSA_04_2_neu
            CSA_Grenze3 = CSA_04_3_neu
            CSA_Grenze4 = CSA_04_4_neu
            CSA_Grenze5 = CSA_04_5_neu
            ' Limit 1 is raised to at least 0, and limits 2 to 4 to at least one above their
            ' predecessor, so their ranges never overlap; limit 5 is not adjusted. In the example
            ' the limits become 0, 1, 2, 4 and 14.
            If CSA_04_1_neu < 0 Then CSA_Grenze = 0
            If CSA_04_2_neu < CSA_Grenze + 1 Then CSA_Grenze2 = CSA_Grenze + 1
            If CSA_04_3_neu < CSA_Grenze2 + 1 Then CSA_Grenze3 = CSA_Grenze2 + 1
            If CSA_04_4_neu < CSA_Grenze3 + 1 Then CSA_Grenze4 = CSA_Grenze3 + 1
            ' With those limits, 0 hits give -4, 1 gives -3, 2 gives -2, 3 or 4 give -1, 5 to 13
            ' give 0 and 14 to 20 give 1. A count matching no range leaves Wert_CSA at 0.
            Select Case Sa_Stbf_Kl1_4
                Case 0 To CSA_Grenze : Wert_CSA = -4
                Case CSA_Grenze + 1 To CSA_Grenze2 : Wert_CSA = -3
                Case CSA_Grenze2 + 1 To CSA_Grenze3 : Wert_CSA = -2
                Case CSA_Grenze3 + 1 To CSA_Grenze4 : Wert_CSA = -1
                Case CSA_Grenze4 + 1 To CSA_Grenze5 - 1 : Wert_CSA = 0
                Case CSA_Grenze5 To Anzahl_Schueler_aller_Klassen : Wert_CSA = 1
            End Select
        End If

        ' Also written when fewer than 10 participants were counted; the limits and intermediate
        ' values then are still 0.
        If MitText Then
            FileOpen(Text_Datei, "Csa.txt", OpenMode.Output)
            WriteLine(Text_Datei, Datentyp.Datum, Schüler_Kl1, Schüler_Kl2, Schüler_Kl3, Schüler_Kl4, Anzahl_Schueler_aller_Klassen, Klasse1, Klasse2, Klasse3, Klasse4, Sa_Stbf_Kl1_4, a1, a2, a3, a4, b0_2008, b0_2007, b0_2006, b0_2005, b0_2004, CBPI, CBPII, CBPIII, CBPIV, CBPV, sigma1, sigma2, sigma3, sigma4, sigma5, mu, Sigma, CSA_04_1, CSA_04_2, CSA_04_3, CSA_04_4, CSA_04_5, CSA_04_1_neu, CSA_04_2_neu, CSA_04_3_neu, CSA_04_4_neu, CSA_04_5_neu, CSA_Grenze, CSA_Grenze2, CSA_Grenze3, CSA_Grenze4, CSA_Grenze5, Wert_CSA)
            FileClose(Text_Datei)
        End If
    End Sub

    ''' <summary>
    ''' Reads and bands the records exactly as CBA_Berechnung2012 does, but each multiplier B
    ''' depends on M / Sigma, so every limit equals M * (1 + V) + S * Sigma + VS. The negative V
    ''' factors lower the mean part of the first three limits.
    ''' </summary>
    Public Sub CBA_Berechnung2014(ByRef Wert_CSA As Short, ByRef SuKl As Short, Optional ByVal MitText As Boolean = False)

        Dim Schueler_FK1 As Short = 0
        Dim Schueler_FK2 As Short = 0
        Dim Schueler_FK3 As Short = 0
        Dim Schueler_FK4 As Short = 0
        Dim Anzahl_Schueler_aller_Klassen As Short
        Dim Stbf_FK1 As Short = 0
        Dim Stbf_FK2 As Short = 0
        Dim Stbf_FK3 As Short = 0
        Dim Stbf_FK4 As Short = 0
        Dim Schueler_Stbf As Short = 0
        Dim AF1 As Single = 0.43
        Dim AF2 As Single = 0.35
        Dim AF3 As Single = 0.35
        Dim AF4 As Single = 0.41
        Dim S1 As Single = -0.53
        Dim S2 As Single = -0.88
        Dim S3 As Single = -1.37
        Dim S4 As Single = -1.96
        Dim S5 As Single = 3.5
        Dim V1 As Single = -0.73
        Dim V2 As Single = -0.55
        Dim V3 As Single = -0.3
        Dim V4 As Single = 0
        Dim V5 As Single = 0
        Dim VS1 As Short = 0
        Dim VS2 As Short = 0
        Dim VS3 As Short = 0
        Dim VS4 As Short = 1
        Dim VS5 As Short = 0
        Dim B1 As Single
        Dim B2 As Single
        Dim B3 As Single
        Dim B4 As Single
        Dim B5 As Single
        Dim KF1 As Double
        Dim KF2 As Double
        Dim KF3 As Double
        Dim KF4 As Double
        Dim KF As Double
        Dim M As Double
        Dim Sigma As Double
        Dim CSA1 As Double
        Dim CSA2 As Double
        Dim CSA3 As Double
        Dim CSA4 As Double
        Dim CSA5 As Double
        Dim CSA1_NEU As Integer
        Dim CSA2_NEU As Integer
        Dim CSA3_NEU As Integer
        Dim CSA4_NEU As Integer
        Dim CSA5_NEU As Integer
        Dim CSA_Grenze As Integer
        Dim CSA_Grenze2 As Integer
        Dim CSA_Grenze3 As Integer
        Dim CSA_Grenze4 As Integer
        Dim CSA_Grenze5 As Integer
        Dim Text_Datei As Integer
        Dim Index As Short
        Dim Datentyp As DatumTyp
        Dim Anz_Datensaetze As Short
        Dim Rang As Rangtyp

        Wert_CSA = 0
        SuKl = 0

        Tod("Csa.txt")
        If Not Exists("Spiel.dat") Then Exit Sub

        Text_Datei = FreeFile()
        FileOpen(Text_Datei, "Datum.dat", OpenMode.Random, , , Len(Datentyp))
        FileGet(Text_Datei, Datentyp, 1)
        FileClose(Text_Datei)
        Anz_Datensaetze = FileLen("Spiel.dat") / Len(Rang) ' Anzahl Datensätze
        FileOpen(Text_Datei, "Spiel.dat", OpenMode.Random, , , Len(Rang)) ' Dateiöffnung
        For Index = 1 To Anz_Datensaetze
            FileGet(Text_Datei, Rang, CInt(Index))

            If (Rang.NR < 5000) And (Rang.NR > 0) And Not (Rang.Status = 3) Then
                Select Case CInt(Rang.Stamm * 10)
                    Case Is <= 44
                        Schueler_FK1 = Schueler_FK1 + 1
                        If (Rang.GewNettoPkt >= 35) Then Stbf_FK1 = Stbf_FK1 + 1
                    Case Is <= 114
                        Schueler_FK2 = Schueler_FK2 + 1
                        If (Rang.GewNettoPkt >= 34) Then Stbf_FK2 = Stbf_FK2 + 1
                    Case Is <= 184
                        Schueler_FK3 = Schueler_FK3 + 1
                        If (Rang.GewNettoPkt >= 33) Then Stbf_FK3 = Stbf_FK3 + 1
                    Case Is <= 264
                        Schueler_FK4 = Schueler_FK4 + 1
                        If (Rang.GewNettoPkt >= 32) Then Stbf_FK4 = Stbf_FK4 + 1
                End Select
            End If
        Next Index
        FileClose(Text_Datei)
        Anzahl_Schueler_aller_Klassen = Schueler_FK1 + Schueler_FK2 + Schueler_FK3 + Schueler_FK4
        SuKl = Anzahl_Schueler_aller_Klassen
        If Anzahl_Schueler_aller_Klassen >= 10 Then
            Schueler_Stbf = Stbf_FK1 + Stbf_FK2 + Stbf_FK3 + Stbf_FK4
            KF1 = AF1 * (Schueler_FK1 / Anzahl_Schueler_aller_Klassen)
            KF2 = AF2 * (Schueler_FK2 / Anzahl_Schueler_aller_Klassen)
            KF3 = AF3 * (Schueler_FK3 / Anzahl_Schueler_aller_Klassen)
            KF4 = AF4 * (Schueler_FK4 / Anzahl_Schueler_aller_Klassen)
            KF = KF1 + KF2 + KF3 + KF4
            M = KF * Anzahl_Schueler_aller_Klassen
            Sigma = System.Math.Sqrt(Anzahl_Schueler_aller_Klassen * KF * (1 - KF))
            ' B is Single. Example with 20 participants in band 2: M / Sigma is about 3.28 and B1
            ' about -2.93, so the raw limits are about 0.76, 1.27, 1.98, 3.82 and 14.47, rounding
            ' to 1, 1, 2, 4 and 14.
            B1 = S1 + V1 * M / Sigma
            B2 = S2 + V2 * M / Sigma
            B3 = S3 + V3 * M / Sigma
            B4 = S4 + V4 * M / Sigma
            B5 = S5 + V5 * M / Sigma
            CSA1 = M + B1 * Sigma + VS1
            CSA2 = M + B2 * Sigma + VS2
            CSA3 = M + B3 * Sigma + VS3
            CSA4 = M + B4 * Sigma + VS4
            CSA5 = M + B5 * Sigma + VS5
            CSA1_NEU = GanzeZahl(CSA1)
            CSA2_NEU = GanzeZahl(CSA2)
            CSA3_NEU = GanzeZahl(CSA3)
            CSA4_NEU = GanzeZahl(CSA4)
            CSA5_NEU = GanzeZahl(CSA5)
            CSA_Grenze = CSA1_NEU
            CSA_Grenze2 = CSA2_NEU
            CSA_Grenze3 = CSA3_NEU
            CSA_Grenze4 = CSA4_NEU
            CSA_Grenze5 = CSA5_NEU
            ' In the example the limits 2 and 3 are pushed up, giving 1, 2, 3, 4 and 14.
            If CSA1_NEU < 0 Then CSA_Grenze = 0
            If CSA2_NEU < CSA_Grenze + 1 Then CSA_Grenze2 = CSA_Grenze + 1
            If CSA3_NEU < CSA_Grenze2 + 1 Then CSA_Grenze3 = CSA_Grenze2 + 1
            If CSA4_NEU < CSA_Grenze3 + 1 Then CSA_Grenze4 = CSA_Grenze3 + 1
            ' With those limits, 0 or 1 hits give -4, 2 gives -3, 3 gives -2, 4 gives -1, 5 to 13
            ' give 0 and 14 up to the participant count give 1.
            Select Case Schueler_Stbf
                Case 0 To CSA_Grenze : Wert_CSA = -4
                Case CSA_Grenze + 1 To CSA_Grenze2 : Wert_CSA = -3
                Case CSA_Grenze2 + 1 To CSA_Grenze3 : Wert_CSA = -2
                Case CSA_Grenze3 + 1 To CSA_Grenze4 : Wert_CSA = -1
                Case CSA_Grenze4 + 1 To CSA_Grenze5 - 1 : Wert_CSA = 0
                Case CSA_Grenze5 To Anzahl_Schueler_aller_Klassen : Wert_CSA = 1
            End Select
        End If

        If MitText Then
            FileOpen(Text_Datei, "Csa.txt", OpenMode.Output)
            WriteLine(Text_Datei, Datentyp.Datum, Schueler_FK1, Schueler_FK2, Schueler_FK3, Schueler_FK4, Anzahl_Schueler_aller_Klassen, Stbf_FK1, Stbf_FK2, Stbf_FK3, Stbf_FK4, Schueler_Stbf, AF1, AF2, AF3, AF4, S1, S2, S3, S4, S5, V1, V2, V3, V4, V5, B1, B2, B3, B4, B5, VS1, VS2, VS3, VS4, VS5, KF1, KF2, KF3, KF4, KF, M, Sigma, CSA1, CSA2, CSA3, CSA4, CSA5, CSA1_NEU, CSA2_NEU, CSA3_NEU, CSA4_NEU, CSA5_NEU, CSA_Grenze, CSA_Grenze2, CSA_Grenze3, CSA_Grenze4, CSA_Grenze5, Wert_CSA)
            FileClose(Text_Datei)
        End If

    End Sub

    ''' <summary>
    ''' CInt rounds halves to the even neighbour (2.5 gives 2, 3.5 gives 4), and the result is then
    ''' narrowed to Short, so values outside the Short range raise an overflow.
    ''' </summary>
    Public Function GanzeZahl(ByVal CM As Double) As Short
        GanzeZahl = 0
        GanzeZahl = CInt(CM)
    End Function


    ''' <summary>
    ''' Stamm arrives already multiplied by ten: up to 44 is band 1, up to 114 band 2, up to 264
    ''' band 3, and larger values leave teilgenommen False so nothing is counted. Status 1 and 3 are
    ''' excluded as well.
    ''' </summary>
    Public Sub Klassenzugehörigkeit(ByVal Datum As String, ByVal Status As Short, ByVal GewNettoPkt As Short, ByVal Klasse() As Short, ByVal Stamm As Short, ByRef StbfGewinner As Short)

        Dim Zugehörig As Short
        Dim teilgenommen As Boolean

        Select Case Stamm
            Case Is <= 44
                teilgenommen = True
                Zugehörig = 1
            Case Is <= 114
                teilgenommen = True
                Zugehörig = 2
            Case Is <= 264
                teilgenommen = True
                Zugehörig = 3
        End Select

        If teilgenommen And Not (Status = 1 Or Status = 3) Then
            Klasse(Zugehörig) += 1
            ' The points threshold is looked up from the date for every counted record.
            If GewNettoPkt >= CSAStbfGrenze(Datum) Then StbfGewinner += 1
        End If

    End Sub

    ''' <summary>
    ''' The date is compared as a string: "20080102" gives 35, while "20080101" itself and anything
    ''' earlier give 34.
    ''' </summary>
    Private Function CSAStbfGrenze(ByVal Datum As String) As Short

        Select Case Datum
            Case Is > "20080101" : Return 35
            Case Else : Return 34   'Entspricht Wechsel auf 17 runden
        End Select

    End Function

End Class
