' Reads fixed-length Rangtyp records from the random-access file Spiel.dat and gathers those with
' NR of 5000 or more into the parallel arrays Laufalt, Status and Ges, filtered either by game
' type or by net class. Status codes and a set AK turn into fixed negative scores in Ges. Other
' helpers look up a player's record by number in file 2 and work out a team handicap by tournament
' type. Buffered records are written into file 3, and every record with NR of 5000 or more is
' purged from Spiel.dat, which also updates the Gespielt flag in Datum.dat. Files 2 and 3 are used
' here without being opened, so callers must open them first.
Partial Class Stechen
#Region "Deklarationen"
#End Region

#Region "Differenzierung nach Spielart, Klasse (Multiklasse nach Turnierart)"
    ''' <summary>
    ''' Lauf5000 counts every record with NR of 5000 or more, whatever its game type. Laufalt
    ''' therefore stores a match's rank among those records, not its file position. The arrays are
    ''' filled from index 1 up to Anzahl.
    ''' </summary>
    Sub Gosub_DifferenziereV(ByRef Anzahl As Short, ByRef Lauf5000 As Short, ByRef Spiel As Rangtyp, ByRef SpA As String, ByRef Multi As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef Ges() As Single, ByVal a As String)
        Anzahl = 0
        Lauf5000 = 0
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
        For i As Short = 1 To LOF(1) / Len(Spiel)
            FileGet(1, Spiel, i)
            If Spiel.NR >= 5000 Then
                Lauf5000 = Lauf5000 + 1
                'Spielart
                If Spiel.SpArt = SpA Then
                    Anzahl = Anzahl + 1
                    Laufalt(Anzahl) = Lauf5000
                    ' Z totals are negated: a Z total of 72 goes into Ges as -72, while other game
                    ' types keep their point totals unchanged.
                    Multi = IIf(Spiel.SpArt = "Z", -1, 1)
                    Status(Anzahl) = Spiel.Status
                    ' Only status 0 takes the real score; statuses 1, 2 and 3 get -1500, -1000 and
                    ' -2000. Any other status leaves Ges at whatever it held before. A positive AK
                    ' then overrides all of these with -1600.
                    Select Case Spiel.Status
                        Case 0
                        If Spiel.SpArt = "Z" Then
                            Ges(Anzahl) = IIf(a = "Brutto", Spiel.GesBrutto * Multi, Spiel.GesNettostamm * Multi)
                        Else
                            Ges(Anzahl) = IIf(a = "Brutto", Spiel.GesPktBrutto * Multi, Spiel.GesPktNetto * Multi)
                        End If
                        Case 2 'd disq'd
                            Ges(Anzahl) = -1000
                        Case 1 ''aufgegeben
                            Ges(Anzahl) = -1500
                        Case 3 'nicht erschienen
                            Ges(Anzahl) = -2000
                    End Select
                    'Asp'00
                    If Spiel.AK > 0 Then Ges(Anzahl) = -1600
                End If
            End If
        Next i
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Same collection as Gosub_DifferenziereV, but records are filtered by NettoKlasse. SpA and
    ''' Multi are overwritten for each match, so after the loop they hold the values of the last
    ''' match found.
    ''' </summary>
    Sub Gosub_Differenziere1(ByRef Anzahl As Short, ByRef Lauf5000 As Short, ByRef Spiel As Rangtyp, ByRef Klasse As Short, ByRef SpA As String, ByRef Multi As Short, ByRef Laufalt() As Short, ByRef Status() As Short, ByRef Ges() As Single, ByVal a As String)
        Anzahl = 0
        Lauf5000 = 0
        FileOpen(1, "Spiel.dat", OpenMode.Random, , , Len(Spiel))
        For i As Short = 1 To LOF(1) / Len(Spiel)
            FileGet(1, Spiel, i)
            If Spiel.NR >= 5000 Then
                Lauf5000 = Lauf5000 + 1
                'Klasse
                If Spiel.NettoKlasse = Klasse Then
                    SpA = Spiel.SpArt
                    Anzahl = Anzahl + 1
                    Laufalt(Anzahl) = Lauf5000
                    Multi = IIf(Spiel.SpArt = "Z", -1, 1)
                    Status(Anzahl) = Spiel.Status
                    Select Case Spiel.Status
                        Case 0
                            If Spiel.SpArt = "Z" Then
                                Ges(Anzahl) = IIf(a = "Brutto", Spiel.GesBrutto * Multi, Spiel.GesNettostamm * Multi)
                            Else
                                Ges(Anzahl) = IIf(a = "Brutto", Spiel.GesPktBrutto * Multi, Spiel.GesPktNetto * Multi)
                            End If
                        Case 2 'd disq'd
                            Ges(Anzahl) = -1000
                        Case 1 ''aufgegeben
                            Ges(Anzahl) = -1500
                        Case 3 'nicht erschienen
                            Ges(Anzahl) = -2000
                    End Select
                    'Asp'00
                    If Spiel.AK > 0 Then Ges(Anzahl) = -1600
                End If
            End If
        Next i
        FileClose(1)
    End Sub
    ''' <summary>
    ''' A PGeschlecht of 10 matches any SpielGeschlecht; otherwise only equal values match, and the
    ''' result stays False.
    ''' </summary>
    Public Function PrüfGeschlecht(ByVal SpielGeschlecht As Short, ByVal PGeschlecht As Short) As Boolean
        If PGeschlecht = 10 Or PGeschlecht = SpielGeschlecht Then PrüfGeschlecht = True
    End Function

    ''' <summary>
    ''' For types 1 and 8 the handicap is scaled by RG(1)/RG(2) before RechtsHalbOffen. For example,
    ''' 20 with RG(1)=3 and RG(2)=8 passes 7.5. Any other tournament type returns 0.
    ''' </summary>
    Private Function Erstelle_TeamHcp(ByRef Turnierart As Short, ByRef Stamm As Single, ByRef Geschlecht As Short, ByRef Tage As DatumTyp, ByRef Platz As PlatzZuordnungsTyp) As Single
        Dim IndivStamm, TeamHandi As Single
        Select Case Turnierart
            Case 2, 6
                IndivStamm = TurnierHandisMax(Stamm, Tage.StammIndivMax)
                Erstelle_TeamHcp = Handi_Wert(IndivStamm, Geschlecht, Tage, Platz, False)
            Case 1, 8
                IndivStamm = TurnierHandisMax(Stamm, Tage.StammIndivMax)
                TeamHandi = Handi_Wert(IndivStamm, Geschlecht, Tage, Platz, False)
                Erstelle_TeamHcp = RechtsHalbOffen((TeamHandi * Tage.RG(1)) / Tage.RG(2), 1)
        End Select
    End Function

    ''' <summary>
    ''' Linear scan over records 1 to LaufSp of file 2; the first record whose NR equals SpNr wins.
    ''' If none matches, the ByRef outputs keep their values and False is returned.
    ''' </summary>
    Private Function HcpVonNr_AusSpiel(ByRef LaufSp As Short, ByRef Stamm As Single, ByRef SpNr As Short, ByRef Geschlecht As Short, ByRef PNr As Short) As Boolean
        Dim SpielEinzel As Rangtyp
        For Lauf As Short = 1 To LaufSp
            FileGet(2, SpielEinzel, Lauf)
            With SpielEinzel
                If .NR = SpNr Then
                    Stamm = .Stamm
                    Geschlecht = .Geschlecht
                    PNr = .PNr
                    HcpVonNr_AusSpiel = True
                    Exit Function
                End If
            End With
        Next
    End Function
    ''' <summary>
    ''' Appends the buffered records at positions v+1 onward, so repeated calls continue where the
    ''' last one stopped. Each record is stamped with FZahl and TeamNr. Resetting Lauf_NA empties
    ''' the buffer for the next team.
    ''' </summary>
    Sub Gosub_FülleViererauf(ByRef Lauf_NA As Short, ByRef v As Short, ByRef FZahl As Short, ByRef Spiel_NA() As Rangtyp, ByRef TeamNr As Short)
        For j As Short = 0 To Lauf_NA - 1
            v = v + 1
            Spiel_NA(j).TeamNr(1) = FZahl
            Spiel_NA(j).NR = TeamNr
            FilePut(3, Spiel_NA(j), v)
        Next j
        Lauf_NA = 0
    End Sub
    Sub Gosub_BereinigeSpiel(ByRef Spiel As Rangtyp)  '*** auf Bereinigung alter 5er stellen ***
        Dim L As Short = 0
        Dim SpielDatei, Datum As DatumTyp

        ' Removing a leftover copy first stops stale records beyond position L from surviving the
        ' later rename.
        Tod("Kopie.dat")

        Dim F_Spiel As Integer 'Filenummer
        F_Spiel = FreeFile()
        FileOpen(F_Spiel, "Spiel.dat", OpenMode.Random, , , Len(Spiel))

        Dim F_SpielKopie As Integer 'Filenummer
        ' FreeFile is called after the first open, so the two handles differ.
        F_SpielKopie = FreeFile()
        FileOpen(F_SpielKopie, "Kopie.dat", OpenMode.Random, , , Len(Spiel))
        For i As Short = 1 To LOF(F_Spiel) / Len(Spiel)
            FileGet(F_Spiel, Spiel, i)
            ' Only records below 5000 are kept, packed contiguously from position 1.
            If Spiel.NR < 5000 Then
                L = L + 1
                FilePut(F_SpielKopie, Spiel, L)
            End If
        Next i
        FileClose(F_Spiel)
        FileClose(F_SpielKopie)
        Kill("Spiel.dat")

        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Datum))
        FileGet(1, Datum, 1)
        SpielDatei = Datum
        ' Gespielt records whether any records survived the purge.
        SpielDatei.Gespielt = IIf(L = 0, False, True)
        FilePut(1, SpielDatei, 1)
        FileClose(1)

        ' When nothing survived, Spiel.dat is left absent rather than empty.
        If L = 0 Then
            Tod("Kopie.dat")
        Else
            Rename("Kopie.dat", "Spiel.dat")
        End If
    End Sub
#End Region

End Class
