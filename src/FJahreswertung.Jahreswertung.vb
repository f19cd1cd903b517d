' Builds the annual ranking for the form: Jahreswertung reads its settings (from Transfer.dat when
' FlagP is 3, otherwise from the form), lays out the grid columns, and fills the status labels. It
' then hands the calculation either to the Eclectic routines or to Gosub_Rechne. Gosub_Rechne
' loads team or player numbers and the season results, ranks them, and fills the grid through the
' BildWoche routines. Both methods share module state such as FlagP, Flag, FlagA, SpArt, MFlag and
' Gitter, so the order of assignments in Jahreswertung matters.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ValteVio.MODULE1


Partial Friend Class FJahreswertung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SO is ByRef, so when FlagP is 3 the value read from Transfer.dat also reaches the caller.
    ''' </summary>
    Public Sub Jahreswertung(Optional ByRef SO As String = "")
        Dim Spr, Zeile, Klasse, SpListe, Altersklassen As String
        Dim Sp, i As Short
        Dim StechA As Boolean
        Dim k, FlagK, TNr, TStechen As Short
        Dim Pool As Boolean
        Dim SpZahl() As String = {"A", "B", "C", "D", "E", "F", "Pro"}

        Cursor.Current = Cursors.WaitCursor

        'übergabeparameter aus SUnter_Click
        If FlagP = 3 Then
            Dim Datei As Short = FreeFile()
            ' The four values are read in a fixed order (SO, NetKlasse, AltKlasse, SpArt), which
            ' must match the order in which the file was written.
            FileOpen(Datei, "Transfer.dat", OpenMode.Input)
            Input(Datei, SO)
            Input(Datei, NetKlasse)
            Input(Datei, AltKlasse)
            Input(Datei, SpArt)
            FileClose(Datei)
        End If

        List2.Enabled = True
        List3.Enabled = True

        ' Gitter is shared state: every later grid call and the Build routines work on whichever
        ' grid is picked here, Grid1 for FlagP 0 and Grid2 otherwise.
        If FlagP = 0 Then Gitter = Grid1 Else Gitter = Grid2

        'FlagA........statt Klasse => Netto/Brutto
        If ComboKlasse.SelectedIndex = 0 Then 'Netto
            Klasse = res("188")
            FlagA = 1
            Flag = "N"
        Else 'Brutto
            Klasse = res("187")
            FlagA = 0
            Flag = "B"
        End If
        ' The CR column variant applies only when the gross class is chosen and Tage.CrAusgleich
        ' is positive.
        StechA = IIf(Tage.CrAusgleich > 0 And Klasse = res(187), True, False)

        If Sprache = "D" Then
            If Tage.Turnierart = 0 Then Spr = "90#StV4" Else Spr = "90#SpVg4"
            If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then
                If StechA Then
                    If Mnu_DVollständig.Checked Then
                        ' Each comma-separated entry is a width and caption joined by "#", with a
                        ' trailing digit; ErstelleDgv turns the list into grid columns.
                        Zeile = "80#Rang4,150#Mannschaft1,350#Spieler1,130#TSpV4,130#4,130#CR-Ausgl.4,130#4,"
                    Else
                        Zeile = "80#Rang4,630#Mannschaft/Runde/Datum/Turnierart1,130#4,130#CR-Ausgleich4,130#4,"
                    End If
                Else
                    If Mnu_DVollständig.Checked Then
                        Zeile = "80#Rang4,150#Mannschaft1,350#Spieler1,130#TSpV4,130#4,130#Gesamt4,130#4,"
                    Else
                        Zeile = "80#Rang4,640#Mannschaft/Runde/Datum/Turnierart1,120#4,130#Gesamt4,130#4,"
                    End If
                End If
            Else
                ' For Einzelwertung the widths are on a far larger scale (600, 2550, …) than in
                ' the other layouts (80, 270, …).
                If Einzelwertung Then Zeile = "600#Rang4,2550#Spieler1," & Spr & ",550#Rdn.4,3000#Ergebnisse1,1100#" & ComboKlasse.Text & "4," Else Zeile = "80#Rang4,270#Spieler1," & Spr & ",80#Rdn.4,315#Ergebnisse1,130#" & ComboKlasse.Text & "4,"
            End If
        Else
            If Tage.Turnierart = 0 Then Spr = "90#EHcp4" Else Spr = "90#Hcp4"
            If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then
                If StechA Then
                    If Mnu_DVollständig.Checked Then
                        Zeile = "80#Rank4,150#Team1,350#Player1,130#RHcp4,130#4,130#CR-Comp.4,130#4,"
                    Else
                        Zeile = "80#Rank4,640#Team/Round/Date/Type of round1,130#4,130#CR-Comp.4,130#4,"
                    End If
                Else
                    If Mnu_DVollständig.Checked Then
                        Zeile = "80#Rank4,150#Team1,350#Player1,130#RHcp4,130#4,130#End result4,130#4,"
                    Else
                        Zeile = "80#Rank4,630#Team/Round/Date/Type of round1,130#4,130#End result4,130#4,"""
                    End If
                End If
            Else
                If Einzelwertung Then Zeile = "600#Rank4,2550#Player1," & Spr & ",550#Rds.4,3000#Results1,1100#" & ComboKlasse.Text & "4," Else Zeile = "80#Rank4,270#Player1," & Spr & ",80#Rds.4,315#Results1,130#" & ComboKlasse.Text & "4,"
            End If
        End If

        'Spaltenabstand + Name(Titel) der Spalten definieren
        ErstelleDgv(Gitter, Gitter.Width, Zeile, False)
        With Gitter
            ' The column count is forced to 13 after ErstelleDgv, whatever number of entries Zeile
            ' held.
            .ColumnCount = 13
            .Columns(0).DefaultCellStyle.BackColor = SystemColors.GradientActiveCaption
            .Columns(0).DefaultCellStyle.ForeColor = SystemColors.WindowText

            .RowCount = 0
            .Top = LabelF(0).Top + LabelF(0).Height + 1
            GridHeight = Me.ClientRectangle.Height - .Top - StatusBar1.Height - 1
            .Height = GridHeight

        End With

        Button1.Visible = False
        ListClick = False

        Combo1.Enabled = False
        ComboKlasse.Enabled = False


        List2.Enabled = True    'wichtig in Berechnen !!
        List3.Enabled = True
        StatusBar1.Refresh()
        Refresh()
        'Ladebalken aktivieren
        If FlagP = 0 Then
            FWarte.Label1.Text = res("607")
            Aktiviere_FWarte(10, 100)
        End If

        ' If SpArt_OK leaves SpArt empty while Comb is set, the first List3 entry is checked,
        ' NetKlasse becomes " 1," and SpArt_OK runs again; Comb is then cleared.
        If FlagP = 0 Then
            SpArt_OK()
            If Comb And SpArt = "" Then
                List3.SetItemChecked(0, True)
                NetKlasse = " 1,"
                SpArt_OK()
            End If
        End If

        Comb = False

        ' This is the number of tournaments minus one, taken from the selection or from the record
        ' count of the date file. Example: AuswahlTurniere 0, a 1200-byte file and Len(Tage) 40
        ' give 1200/40−1 = 29.
        Dim Zahl As Short = IIf(AuswahlTurniere > 0, AuswahlTurniere - 1, FileLen("Datum." & File) / Len(Tage) - 1)

        If Einzelwertung Then
            Gitter.Columns(5).Name = Klasse
        ElseIf Not MannschaftTeam(Tage.Mannschaft) Then
            Gitter.Columns(5).Name = Klasse & "/÷"
        End If

        If FlagP = 0 Then Aktiviere_FWarte(10, 100)


        If Option1_Checked Then
            'alle
            LabelS(2).Text = res("608")
        ElseIf AuswahlTurniere = 1 Then
            'einzeln
            LabelS(2).Text = res("609")
        Else
            'ab ... Turnieren
            LabelS(2).Text = AuswahlTurniere.ToString & res("610")
        End If

        If MFlag = 0 Then
            LabelS(3).Text = res("611")
        ElseIf MFlag = 1 Then
            LabelS(3).Text = res("612")
        Else
            LabelS(3).Text = res("613") & " " & MFlag & res("614")
        End If
        StatusBar1.Items(0).Text = LabelS(2).Text & LabelS(3).Text


        ' TurniereartM is used instead of Tage.Turnierart when Tage.Mannschaft is set but
        ' TageMannschaft is not.
        Dim TurnArt As String = IIf(Tage.Mannschaft And Not TageMannschaft, TurnierartM, Tage.Turnierart)
        LabelS(2).Text = If(MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung, "", res("39") & ": " & Turnierart(TurnArt, Nothing))
        LabelS(3).Text = res("60") & ": " & Art(SpArt) 'Options3

        ' SpZahl maps List3 indexes 0–6 to A–F and "Pro", so List3 must not hold more than seven
        ' items.
        For i = 0 To List3.Items.Count - 1
            If List3.GetItemChecked(i) Then SpListe = SpListe & SpZahl(i) & ", "
        Next
        SpListe = IIf(SpListe = "", res("507") & ", ", res("167") & " " & SpListe)

        ' This drops the trailing ", " left by the loop or by the fallback text, e.g. items 0 and
        ' 2 checked yield "… A, C".
        SpListe = VB.Left(SpListe, Len(SpListe) - 2)

        LabelS(5).Text = IIf(Tage.Lochspiel, "", Klasse & " " & SpListe)
        LabelS(5).Refresh()

        For i = 0 To List2.Items.Count - 1
            If List2.GetItemChecked(i) Then
                ' The "?" placeholder is positional, so only the one parameter added next fills
                ' it; File and TurnAktuellNr are joined into the text directly.
                Command.CommandText = "SELECT Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Langform = ?"
                Command.Parameters.Clear()
                Command.Parameters.AddWithValue("Langform", List2.Items(i).ToString)
                dataReader = Command.ExecuteReader
                While dataReader.Read
                    Altersklassen = Altersklassen & Kurzform_Alter(dataReader("Klasse")) & ", "
                End While
                dataReader.Close()
                Command.Parameters.Clear()
            End If
        Next

        If Altersklassen = "" Then Altersklassen = res("145") & ": " & res(142) & "  "
        LabelS(4).Text = VB.Left(Altersklassen, Len(Altersklassen) - 2)

        'Alle Poolfile..................
        If Combo1.SelectedIndex = 0 Then
            TNr = All("Teamlist")
            Pool = False
        Else
            TNr = All("Poolfile")
            Pool = True
        End If

        Dim TeamWo As String = IIf(Combo1.SelectedIndex = 0, "(Team)", "(" & res("40") & ")")
        If MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung Then
            TeamWo = "(Mannschaft)"
        End If
        LabelS(1).Text = res("570") & " " & TeamWo

        StatusBar1.Refresh()

        If CheckEclectic_CheckState = 1 Then 'Eclectic
            Dim StechZwischen As String = IIf(Option3_Checked, res("59"), "Stableford")
            LabelS(3).Text = "Eclectic - " & StechZwischen

            For k = 1 To 5 : LabelS(k).Refresh() : Next k

            If Option3_Checked Then
                ' Option3 chooses the Eclectic_Z routine; otherwise Eclectic_S runs, matching the
                ' label set just above.
                Eclectic_Z(Pool, Klasse, TNr, Flag, SO)
            Else
                Eclectic_S(Pool, Klasse, TNr, Flag, SO)
            End If
        Else
            ' Andere Mannschaftswertungsformeln
            If Check1_CheckState Then
                LabelS(3).Text = res("615")

                ' On a False result the sub returns at once, so the control re-enabling and the
                ' FWarte hiding below are skipped.
                If Not Gosub_Rechne(False, TNr, Zahl, Klasse, Pool, FlagK, TStechen, SO) Then
                    Exit Sub
                End If
            Else
                ' The team calculation runs only for a team event without Einzelwertung.
                If Not Gosub_Rechne(IIf(MannschaftTeam(Tage.Mannschaft) And Not Einzelwertung, True, False), TNr, Zahl, Klasse, Pool, FlagK, TStechen, SO) Then
                    Exit Sub
                End If
                LabelS(3).Text = Art(SpArt) 'Options3
            End If
        End If

        For k = 1 To 5 : LabelS(k).Refresh() : Next k

        ComboKlasse.Enabled = True
        ' Selection controls are re-enabled only for non-team or single evaluations; team
        ' evaluations instead disable Mnu_20 and the first toolbar item.
        If Not MannschaftTeam(Tage.Mannschaft) Or Einzelwertung Then
            Combo1.Enabled = True
            List2.Enabled = True
            List3.Enabled = True
        Else
            Mnu_20.Enabled = False
            Toolbar1.Items(0).Enabled = False
        End If

        If MannschaftTeam(Tage.Mannschaft) Then
            ComboGeschlecht.Enabled = False
            ComboClub.Enabled = False
        End If

        If Einzelwertung Then
            VorgabeklassenAlle()
        End If

        FStart.TopMost = False
        ' With FlagP 3 the wait form is left as it is.
        If FlagP <> 3 Then FWarte.Hide()
        SpaltenUnsichtbar(Gitter, 1, 0)

    End Sub


    ''' <summary>
    ''' Arguments arrive positionally, so the caller's TNr becomes Zahl, Zahl becomes Turnierzahl,
    ''' Pool becomes NurSpieler and FlagK becomes Anzahl. The function returns True after a normal
    ''' run or an empty SpArt, and False only when it jumps to ende, since no value is assigned
    ''' there.
    ''' </summary>
    Private Function Gosub_Rechne(ByVal Mannschaft As Boolean, ByVal Zahl As Short, ByVal Turnierzahl As Short, ByVal Klasse As String, ByVal NurSpieler As Boolean, ByVal Anzahl As Short, ByVal TStechen As Short, ByVal SO As String) As Boolean

        ' SpId holds Zahl+1 entries and is filled with team numbers or player numbers according to
        ' Combo1.
        Dim SpId(Zahl), KZahl, TeamZahl As Short
        Dim Jahrespunkt(,), Punkt(), Handikap() As Single
        Dim Spnr(), Punkte(), ASchnitt() As Short
        Dim TNr(,), Gespielt(), TeamSp1(), TeamSp2() As Short
        Dim TeamSchnitt(), Stableford() As Single
        Dim Lauf As Integer


        Cursor.Current = Cursors.WaitCursor

        For KZahl = 1 To 5
            LabelS(KZahl).Refresh()
        Next KZahl

        If FlagP = 0 Then Aktiviere_FWarte(20, 100)
        If Combo1.SelectedIndex = 0 Then HoleTeamNrn(SpId) Else HoleSpielerNrn(SpId)

        Cursor.Current = Cursors.WaitCursor

        ' Jahreswertung always sets Flag to "N" or "B" before calling, so on that path Kopiere
        ' depends only on MFlag being positive.
        If Flag <> "" And MFlag > 0 Then
            Kopiere(NurSpieler, Zahl, SpId, False) 'bei ZielSp => (Spielerauswahl)für Einzelbeh. nur aufzählen -> in Formularkopfnoch die unnötigen löschen
        End If

        Cursor.Current = Cursors.WaitCursor
        ' When SpArt is empty nothing is calculated and the function still returns True, leaving
        ' the grid empty.
        If SpArt <> "" Then
            If Not Mannschaft Then
                ReDim Jahrespunkt(Zahl, Turnierzahl), Punkt(Zahl), Spnr(Zahl), Punkte(Zahl), Handikap(Zahl), ASchnitt(Zahl)
                ReDim TNr(Zahl, Turnierzahl), Gespielt(Zahl)

                If Not HoleJahr(NurSpieler, Jahrespunkt, Handikap, ASchnitt, Spnr, Anzahl, "", 0, FlagA, Zahl, SpId, TNr) Then GoTo ende
                If FlagP = 0 Then Aktiviere_FWarte(30, 100)


                'Sortieren auf nr.(Spnr) um in Punkt() hineintun zu können
                '1. beachten mit ihrem Mannschaftspunkt in SPunkt() i sind immer nr.
                For Lauf = 1 To Anzahl
                    ' Spnr(Lauf) is an index into SpId; the player's Stamm value is stored in
                    ' Punkt at that same index, not at Lauf.
                    command.CommandText = "SELECT Stamm FROM Poolfile WHERE FileNr = " & Val(File) & " and Nr = " & SpId(Spnr(Lauf)) & ""
                    dataReader = command.ExecuteReader
                    While dataReader.Read()
                        Punkt(Spnr(Lauf)) = dataReader("Stamm")
                    End While
                    dataReader.Close()
                Next

                If Not Einzelwertung Then
                    Sortiere1(1, Anzahl, Spnr, Handikap, Punkte, Multi(SpArt), SpArt)
                    ' Spnr is reset to zeros after sorting, so Rangreihe receives a cleared array
                    ' of the original size.
                    ReDim Spnr(Zahl)
                End If

                ' TStechen is ByVal; if no Stech option is checked it keeps the passed value,
                ' which is 0 from Jahreswertung.
                If Stech0_Checked Then
                    TStechen = 0
                ElseIf Stech1_Checked Then
                    TStechen = 1
                ElseIf Stech2_Checked Or Stech3_Checked Then
                    TStechen = 2
                End If

                If Not Einzelwertung Then Rangreihe(TStechen, SpArt, Anzahl, Punkte, Handikap, Spnr, TNr, Turnierzahl, Zahl, Gespielt, Jahrespunkt, Klasse, SpId, Punkt)

                If FlagP = 0 Then Aktiviere_FWarte(40, 100)

                If Einzelwertung Then
                    BildWocheE(Turnierzahl, Klasse, SpArt, Anzahl, Spnr, SpId, Handikap, FlagP, SO, ASchnitt, Jahrespunkt, Punkt, Gespielt)
                Else
                    BildWoche(TStechen, Klasse, SpArt, Anzahl, Spnr, SpId, Handikap, FlagP, SO, ASchnitt, Jahrespunkt, Punkt, Gespielt)
                End If

            Else
                ' The team branch uses its own loaders and grid builder and sets the progress bar
                ' only after the grid is built.
                If Not HoleJahrMannschaft(FlagA, TeamZahl, TeamSp2, TeamSp1, TeamSchnitt, Stableford) Then GoTo ende
                BildWocheMannschaft(Klasse, TeamZahl, TeamSp2, TeamSp1, TeamSchnitt, Stableford)
                If FlagP = 0 Then Aktiviere_FWarte(30, 100)

            End If
        End If

        Return True

ende:
    End Function

End Class
