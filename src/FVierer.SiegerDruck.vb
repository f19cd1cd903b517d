' Filters and lists the entries of a tournament result for prize-giving and single scorecards.
' FülleClubs and FülleMannschaften fill the club and team/gender selectors, and Prüfe then tests
' each ranked entry against those selectors, ComboWertung and the private filter strings
' AltKlasse, NetKlasse and Golfplatz. Each filter string holds tokens of the form " n,", and an
' empty string means no filter. The selectors must therefore be filled before Prüfe runs.
' SiegerDruck and Einzelscore hide or move this form while the output dialogs they open are shown,
' then restore it.
Partial Friend Class FVierer
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Mnu_Sonder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Grid3 As System.Windows.Forms.DataGridView
    Friend WithEvents ZockerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkinstabelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkinsDiesesTurniersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LV_Geschlecht As System.Windows.Forms.ListView
    ''' <summary>
    ''' When this is set and NetKlasse is not empty, Prüfe rejects every entry.
    ''' </summary>
    Private Geschlechter_getrennt As Boolean
    ''' <summary>
    ''' A value of 2 makes Einzelscore return without doing anything.
    ''' </summary>
    Private MButton As Short
    Private SpArt As String
    ''' <summary>
    ''' Token list such as " 1, 3,". The leading space in each search token keeps class 3 from
    ''' matching " 13,".
    ''' </summary>
    Private AltKlasse As String
    Private NetKlasse As String
    ''' <summary>
    ''' Course numbers in the same " n," form that Prüfe searches for PNr.
    ''' </summary>
    Private Golfplatz As String
    ''' <summary>
    ''' Set by Ini_Pfeil to the column 11 value of the given row, or to 0 when that row has no name.
    ''' </summary>
    Private LetztNr As Short
    Private ErstTimer As Boolean

    ''' <summary>
    ''' Returns True only when FileNr equals Val(File), NaListNr equals SpNr and TurnierNr occurs in
    ''' TNr(1) to TNr(Su). TNr(0) is never checked, and with Su below 1 the result stays False.
    ''' </summary>
    Public Function PrüfeN(ByRef FileNr As Short, ByRef TurnierNr As Short, ByRef NaListNr As Short, ByRef SpNr As Short, ByRef Su As Short, ByRef TNr() As Short) As Boolean
        Dim i As Short

        ' prüfen ob es Turniere gibt,die nach der Jahresgesamtwertung zur Wertung kommen.

        If FileNr = Val(File) Then
            If NaListNr = SpNr Then
                For i = 1 To Su
                    If TurnierNr = TNr(i) Then
                        PrüfeN = True
                        Exit For
                    End If
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' If Preise.dat is missing, the user is offered the prize dialog. Otherwise SiegerehrungHTML
    ''' runs once, and a second time with 1 when FSiegNeu left Tag "1". Both paths end by showing
    ''' the form and restarting Timer1 with ErstTimer set.
    ''' </summary>
    Public Sub SiegerDruck()
        Dim i As Long
        Dim A As Short
        Dim Fwert As Short

        HTML = False

        If Not Exists("Preise.dat") Then
            ' Style 68 is Yes/No buttons with the information icon, and a result of 6 means Yes.
            i = MsgBox(res("531"), 68, "Master of Tournaments©")
            If i = 6 Then
                A = HelpContextID
                Fwert = Me.Top
                ' Parks the form 20 pixels below the primary screen while FPreise is modal. Top
                ' and HelpContextID are saved first and restored afterwards.
                Me.Top = Screen.PrimaryScreen.Bounds.Height + 20
                FPreise.ShowDialog()
                Me.Top = Fwert
                HelpContextID = A
            End If
        Else
            FStart.TopMost = False
            Me.Hide()
            SiegerehrungHTML(False, 0)
            ' Tag is read before Dispose, so the value comes from the form that SiegerehrungHTML
            ' just used.
            Dim J As String = FSiegNeu.Tag
            FSiegNeu.Dispose()
            If J = "1" Then
                SiegerehrungHTML(False, 1)
            End If
        End If

        Me.Show()
        ErstTimer = True
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Builds " n," from the class, so 3 becomes " 3,". Returns True when AltKlasse contains that
    ''' token or is empty.
    ''' </summary>
    Public Function Altersklasse(ByRef AlterKlasse As Short) As Boolean
        Dim IPos As Short

        Dim suchtext As String = " " & AlterKlasse.ToString & ","

        IPos = InStr(AltKlasse, suchtext)
        If IPos <> 0 Or AltKlasse = "" Then Altersklasse = True

    End Function

    ''' <summary>
    ''' Collects each club once by checking List4 with FindStringExact before adding it. ComboClub
    ''' then gets the res("142") entry first, which Prüfe treats as no club filter.
    ''' </summary>
    Public Sub FülleClubs()

        Dim i As Integer

        List4.Items.Clear()
        command.CommandText = "Select Club from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
        dataReader = command.ExecuteReader
        Do While dataReader.Read
            If List4.FindStringExact(dataReader("Club")) = ListBox.NoMatches Then
                List4.Items.Add(dataReader("Club"))
            End If
        Loop
        dataReader.Close()

        ComboClub.Items.Clear()

        ComboClub.Items.Add(res("142"))
        For i = 0 To List4.Items.Count - 1
            ComboClub.Items.Add(List4.Items(i).ToString)
        Next


    End Sub

    ''' <summary>
    ''' Takes the tournament number from record 1 of Datum.dat. The record count of the team file is
    ''' LOF divided by the record length. ComboGeschlecht and LV_Geschlecht receive the same names
    ''' in the same order, and the ListView item's image key stores the team number that Prüfe reads
    ''' back.
    ''' </summary>
    Public Sub FülleMannschaften()
        Dim DatumS As DatumTyp
        Dim MannschaftS As MannschaftTyp
        Dim i As Short
        Dim Handle As Long
        Dim mFont As New Font("MS Sans Serif", 8.25, FontStyle.Bold)

        Handle = FreeFile()
        FileOpen(Handle, "Datum.dat", OpenMode.Random, , , Len(DatumS))
        FileGet(Handle, DatumS, 1)
        FileClose(Handle)

        With ComboGeschlecht
            .Items.Clear()
            .Items.Add(res("652"))
            LV_Geschlecht.Items.Clear()
            LV_Geschlecht.Items.Add(res("652"))

            .Font = mFont
            FileOpen(Handle, "Mannschaft." & File, OpenMode.Random, , , Len(MannschaftS))
            For i = 1 To LOF(Handle) / Len(MannschaftS)
                FileGet(Handle, MannschaftS, i)
                If MannschaftS.TurnierNr = DatumS.TurnierNr Then
                    .Items.Add(RTrim(MannschaftS.Mannschaftsname))
                    LV_Geschlecht.Items.Add(RTrim(MannschaftS.Mannschaftsname), MannschaftS.MannNR.ToString)
                End If

            Next
            FileClose(Handle)
            ' This closing entry is not added to LV_Geschlecht, so Prüfe's team branch leaves it
            ' out of its index range.
            .Items.Add(res("623"))
        End With


    End Sub

    ''' <summary>
    ''' Selects the first row whose column 11 equals the given row's value. LetztNr is updated only
    ''' when the current row has a real name, and any error jumps straight to that update.
    ''' </summary>
    Public Sub Ini_Pfeil(ByRef Reihe As Short)

        Dim TmpFile As Short
        Dim i As Short

        If Grid1.RowCount = 0 Then Exit Sub

        On Error GoTo schluss
        If Trim(Grid1.Rows(Reihe).Cells(1).Value) = "" Then
            LetztNr = 0
            Exit Sub
        End If
        TmpFile = Val(Grid1.Rows(Reihe).Cells(11).Value)

        For i = 0 To Grid1.RowCount - 1
            If Val(Grid1.Rows(i).Cells(11).Value) = TmpFile Then
                Grid1.Rows(i).Selected = True
                Exit For
            End If
        Next

        If Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value = "" Or Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value = " " & res("511") Then Exit Sub

schluss:    ' ***********************************************
        LetztNr = Val(Grid1.Rows(Reihe).Cells(11).Value)

    End Sub

    ''' <summary>
    ''' Same token test as Altersklasse, applied to NetKlasse.
    ''' </summary>
    Public Function NettoKlasse(ByRef NKlasse As Short) As Boolean
        Dim IPos As Short

        Dim suchtext As String = " " & NKlasse.ToString & ","

        IPos = InStr(NetKlasse, suchtext)
        If IPos <> 0 Or NetKlasse = "" Then NettoKlasse = True


    End Function


    ''' <summary>
    ''' Rebuilds Dream.dat for the selected row's column 11 value in the current tournament only.
    ''' FScore18_9 is opened only if that file exists afterwards.
    ''' </summary>
    Public Sub Einzelscore()
        Dim Datumx As DatumTyp
        Dim Pos As Long
        Dim Mausrad As New Stechen
        Dim Punkte, Netto As Single
        Dim Rang As Short
        Dim Mannschaft() As Integer
        Dim TeamNr As Short
        Dim Feld1(), Feld2(), Feld3(), Feld4(), Feld5(), Feld6(), Feld7() As Short
        Dim Name_V As String

        Pos = FreeFile()
        FileOpen(Pos, "Datum.dat", OpenMode.Random, , , Len(Datumx))
        FileGet(Pos, Datumx, 1)
        FileClose(Pos)

        ' 22.07.2008

        'wenn Dream Golfstunde dann weil andere Tabelle Fehlermeldung 

        If Datumx.Turnierart = 6 And ComboWertung.SelectedIndex = 0 Then
            MsgBox(res("526"), 64, res("115"))
            Exit Sub
        End If

        With Grid1
            If .RowCount = 0 OrElse .CurrentRow Is Nothing Then Exit Sub
            Name_V = .Rows(.CurrentRow.Index).Cells(1).Value
            If MButton = 2 Or Name_V = "" Or Name_V = " " & res("511") Or .RowCount = 0 Then
                Exit Sub
            End If
        End With
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Tod("Dream.dat")
        ' Only element 1 is filled, so HoleJahrES receives exactly one tournament number.
        ReDim Mannschaft(1)
        Mannschaft(1) = TurnAktuellNr
        Rang = Val(Grid1.Rows(Grid1.CurrentRow.Index).Cells(11).Value)
        Mausrad.HoleJahrES(Mannschaft, TeamNr, Feld1, Feld2, Feld3, Feld4, Feld5, Feld6, 0, "", Rang, 6, Netto, Punkte, 0, Feld7, Nothing, "")

        Mausrad = Nothing
        If Not Exists("Dream.dat") Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(res("880"), 64, res("115"))
        Else

            Dim Fwert As Short
            Fwert = Me.Top                  ' *****************
            Me.Top = Screen.PrimaryScreen.Bounds.Height + 50
            FScore18_9.FLoad()
            FScore18_9.Combo2.Visible = False
            FuelleCombo9_18()
            FStart.TopMost = False
            FScore18_9.ShowDialog()
            Me.Top = Fwert                     ' *****************
        End If

    End Sub

    ''' <summary>
    ''' Index 1 accepts Geschlecht 0 and index 2 accepts 1; any other index gives False. The first
    ''' Wertung entry, or a hidden ComboWertung with Turnierart other than 0, forces True. Prüfe
    ''' repeats this logic inline.
    ''' </summary>
    Public Function Geschlecht_JN(ByRef Geschlecht As Short, ByRef Turnierart As Short) As Boolean

        Select Case ComboGeschlecht.SelectedIndex
            Case 0                  ' alle
                Geschlecht_JN = True
            Case 1
                If Geschlecht = 0 Then Geschlecht_JN = True
            Case 2
                If Geschlecht = 1 Then Geschlecht_JN = True
        End Select

        If ComboWertung.SelectedIndex = 0 Then Geschlecht_JN = True
        If ComboWertung.Visible = False And Turnierart <> 0 Then Geschlecht_JN = True

    End Function

    ''' <summary>
    ''' Mirrors Prüfe's 5000 limit. In a Team_Einzel format with Wertung 0, 5003 gives True and 4999
    ''' gives False; with another Wertung the result is reversed.
    ''' </summary>
    Public Function Grenzwert(ByRef RNr As Short, ByRef Turnierart As Short) As Boolean
        If Team_Einzel(Turnierart) = True Then
            If ComboWertung.SelectedIndex = 0 Then    ' total ' Einzel
                If RNr >= 5000 Then Grenzwert = True
            Else
                If RNr < 5000 Then Grenzwert = True
            End If
        Else
            Grenzwert = True
        End If
    End Function

    ''' <summary>
    ''' Filters run in a fixed order: rank, game type, the 5000 limit, course, team or gender, club,
    ''' age class, then net class. The first filter that fails returns False. Because NettoKlasse is
    ''' ByRef, RangPro overwrites the caller's variable with 7.
    ''' </summary>
    Public Function Prüfe(ByRef RangNr As Short, ByRef RSpart As String, ByRef Turnierart As Short, ByRef Geschlecht As Short, ByRef AlterKlasse As Short, ByRef NettoKlasse As Short, _
                          ByRef RangPro As Boolean, ByRef PNr As Short, ByVal MannschaftJa As Boolean, ByVal MannNr As Short) As Boolean

        Dim IPos As Short
        Dim suchTextA, suchtextN, suchtextP As String
        Dim ckey As System.Windows.Forms.ListViewItem
        Dim Geschlecht_JN As Boolean


        If RangNr <= 0 Then Exit Function
        If RSpart <> SpArt Then Exit Function

        If Team_Einzel(Turnierart) Then
            If ComboWertung.SelectedIndex = 0 Then    ' total ' Einzel
                If RangNr < 5000 Then Exit Function
            Else
                If RangNr >= 5000 Then Exit Function
            End If
        End If

        suchtextP = " " & PNr.ToString & ","
        If Golfplatz <> "" Then
            If InStr(Golfplatz, suchtextP) = 0 Then Exit Function
        End If

        ' For team entries, "alle" rejects the entry. A team name is matched by looking up its
        ' ListView item and comparing the stored image key with MannNr. The last combo entry
        ' passes unchecked.
        If MannschaftJa Then
            Select Case ComboGeschlecht.SelectedIndex
                Case 0                  ' alle
                    Exit Function
                Case 1 To ComboGeschlecht.Items.Count - 2
                    ckey = LV_Geschlecht.FindItemWithText(ComboGeschlecht.Items(ComboGeschlecht.SelectedIndex).ToString, False, 0, False)
                    If CInt(ckey.ImageKey) <> MannNr Then Exit Function
            End Select
        Else
            Select Case ComboGeschlecht.SelectedIndex
                Case 0                  ' alle
                    Geschlecht_JN = True
                Case 1
                    If Geschlecht = 0 Then Geschlecht_JN = True
                Case 2
                    If Geschlecht = 1 Then Geschlecht_JN = True
            End Select
            If ComboWertung.SelectedIndex = 0 Then Geschlecht_JN = True
            If ComboWertung.Visible = False And Turnierart <> 0 Then Geschlecht_JN = True
            If Not Geschlecht_JN Then Exit Function
        End If
        ' The club comes from ClubvonNr for the rank number and must equal the selected text
        ' exactly.
        If ComboClub.Text <> res("142") Then
            If ClubvonNr(RangNr) = ComboClub.Text Then
                ' ok dann weiter
            Else
                Exit Function
            End If
        End If
        suchTextA = " " & AlterKlasse.ToString & ","
        IPos = InStr(AltKlasse, suchTextA)
        If IPos = 0 And AltKlasse <> "" Then Exit Function

        If RangPro Then NettoKlasse = 7
        suchtextN = " " & NettoKlasse.ToString & ","
        IPos = InStr(NetKlasse, suchtextN)
        If IPos = 0 And NetKlasse <> "" Then Exit Function

        ' 01.02.2012
        If NetKlasse <> "" And Me.Geschlechter_getrennt Then Exit Function

        ' vergleich eingabe mit datenbank  ende
        Prüfe = True
    End Function

    ''' <summary>
    ''' Maps selector position to class code as 0→0, 1→5, 2→1 … 5→4, 6→6. Indexes outside 0 to 6
    ''' raise an exception.
    ''' </summary>
    Public Function Klasseindex(ByRef Index As Short) As Short

        Dim Klasse
        Klasse = New Object() {0, 5, 1, 2, 3, 4, 6}

        Return (Klasse(Index))
    End Function

    ''' <summary>
    ''' Returns the same codes as Klasseindex and sets Index to the matching position; for example,
    ''' the res("188") A entry gives 1 and Index 2. Unmatched text returns 0 and leaves Index
    ''' unchanged.
    ''' </summary>
    Public Function ComboKlasseindex(ByRef Index As Short) As Short
        Select Case ComboKlasse.Text
            Case res("188")
                ComboKlasseindex = 5
                Index = 1
            Case res("188") & " A"
                ComboKlasseindex = 1
                Index = 2
            Case res("188") & " B"
                ComboKlasseindex = 2
                Index = 3
            Case res("188") & " C"
                ComboKlasseindex = 3
                Index = 4
            Case res("188") & " D"
                ComboKlasseindex = 4
                Index = 5
            Case res("187")
                ComboKlasseindex = 6
                Index = 6
        End Select
    End Function

End Class
