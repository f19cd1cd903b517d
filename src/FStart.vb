Imports System.Data.OleDb
Imports System.Resources
''' <summary>
''' Hauptfenster: Start des Programms, Auswahl und Anlage von Turnierserien und Turniertagen, Menü
''' und Toolbar zu allen Teilen. Andere Formulare nutzen Toolbar1, toolstripLabel1, die
''' Dateidialoge, die Abschlag-Bildlisten und das verborgene Grid1.
''' </summary>
Friend Class FStart

    Public Sub New()
        InitializeComponent()
        FülleTeeBilder()
    End Sub

#Region "Start"
    ''' <summary>
    ''' Der Programmstart in der Reihenfolge, die der übrige Code braucht. Zeigt FStart nicht;
    ''' False, wenn die Datenbank nicht auf den aktuellen Stand gebracht werden konnte.
    ''' </summary>
    Public Function StarteProgramm() As Boolean
        Dim DtMng As New Dateienmanager
        Dim Handicap(59) As Integer
        Dim DefKenn As String = ""

        ' Programmordner; dort liegen ValteVio.resx, die Hilfe und DATEN\ValteVio.mdb
        ProgrammPfad = System.IO.Path.GetDirectoryName(GetType(FStart).Assembly.Location)
        AddDirSep(ProgrammPfad)
        UrPfad = ProgrammPfad

        ' Arbeitsordner, wie ihn EndeProgramm hinterlässt
        TempOrdner()
        LöschTempdateien(TempO)
        PrüfOrdner(TempO & "\HTML")
        PrüfOrdner(TempO & "\Profil")
        PrüfOrdner(TempO & "\backup")

        ' Vor dem ersten res()
        reader = New ResXResourceSet(ProgrammPfad & "ValteVio.resx")

        FTitel.Show()
        FTitel.Refresh()
        Application.DoEvents()

        ' Kopie für RollBack, bevor Initialisiere die Datenbank ändert
        Tod(TempO & "\backup\" & DBMaster)
        FileCopy(UrPfad & "DATEN\" & DBMaster, TempO & "\backup\" & DBMaster)

        DatenRücksichern = False
        ÖffneDB()
        If Not Initialisiere() Then
            FTitel.Close()
            connection.Close()
            RollBack()
            Return False
        End If
        holeSprache()

        ' Eigentümer und Lizenz: DemoVers wird hier nie zurückgesetzt
        DemoVers = True
        DtMng.Nutzerdaten(Eigner, Handicap, DefKenn, DemoVers)
        Zocker = (RTrim(Eigner) = Zockeigner)

        ' Aktiviere alle Pfade für die weiteren Dateioperationen; noch ist kein Turnier offen
        File = ""
        TurnAktuellNr = 0
        ChDir(TempO)
        DtMng.Hole_General_Dateien()
        DateienZusammensetzen.ExtractDateien(TempO)
        ChDir(TempO)

        ' Vorlage der Einstellungen; fehlt die Zeile, legt der erste Aufruf sie nur an
        DtMng.holeEinstellungen(Format(Now, DatumRück), -1, 0, -1)
        If Einstellung.Klasse Is Nothing Then DtMng.holeEinstellungen(Format(Now, DatumRück), -1, 0, -1)

        PrinterTrue = True
        PrinterName = ""
        strF_M = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ErstFUmblatt = True

        FTitel.Close()
        DtMng = Nothing
        StarteProgramm = True
    End Function

    Private Sub FStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Ohne gültige Datenbank (RollBack ist gelaufen, die Verbindung zu) endet das Programm
        If Not StarteProgramm() Then End
        ' Menü und Toolbar in der Sprache aus Divers.Kultur
        MnuDatei.Text = res("2000")
        MnuNeueSerie.Text = res("2001")
        MnuÖffnen.Text = res("2002")
        MnuSichern.Text = res("2003")
        MnuRollBack.Text = res("2004")
        MnuKille.Text = res("2005")
        MnuEnde.Text = res("2006")
        MnuTurnier.Text = res("2007")
        MnuNeuerTag.Text = res("2008")
        MnuTag.Text = res("2009")
        MnuTeilnehmer.Text = res("2010")
        MnuTeams.Text = res("2011")
        MnuPlätze.Text = res("2012")
        MnuMannschaft.Text = res("2013")
        MnuLochMannschaft.Text = res("2014")
        MnuStart.Text = res("2015")
        MnuStartliste.Text = res("2016")
        MnuStartlisteLoch.Text = res("2017")
        MnuLabel.Text = res("2018")
        MnuErfassung.Text = res("2019")
        MnuErgebnis.Text = res("2020")
        MnuScoreNeu.Text = res("2021")
        MnuScoreKorr.Text = res("2022")
        MnuScoreLösch.Text = res("2023")
        MnuVierer.Text = res("2024")
        MnuJahr.Text = res("2025")
        TB_Tag.Text = res("2026")
        TB_Teilnehmer.Text = res("2027")
        TB_Startliste.Text = res("419")
        TB_Score.Text = res("949")
        TB_Vierer.Text = res("2028")
        TB_Jahr.Text = res("624")
        ' Maximiert; die Größe gilt auch dort, wo kein Fenstermanager maximiert (xvfb)
        Me.Bounds = Screen.PrimaryScreen.WorkingArea
        toolstripLabel1.Text = ""
        toolstripLabel1.Tag = ""
        PrintCaption()
        PruefToolbar()
    End Sub

    Private Sub FStart_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If DemoVers Then DemoMeldung()
    End Sub

    Private Sub FStart_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FStart_Activated_Stop Then Exit Sub
        PruefToolbar()
    End Sub

    Private Sub FStart_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EndeProgramm()
    End Sub

    ''' <summary>
    ''' Sieben Abschlagfarben (Farbe 1..7 wie Schreib_Farbe); IL_TeesKreuz: sieben einfache, dann
    ''' sieben durchgekreuzte Bilder.
    ''' </summary>
    Private Sub FülleTeeBilder()
        Dim Farben() As Color = {Color.Black, Color.White, Color.Yellow, Color.Blue, Color.Red, Color.Orange, Color.Green}
        Dim i As Short
        For i = 0 To 6
            IL_Tees.Images.Add(TeeBild(Farben(i), False))
            IL_TeesKreuz.Images.Add(TeeBild(Farben(i), False))
        Next
        For i = 0 To 6
            IL_TeesKreuz.Images.Add(TeeBild(Farben(i), True))
        Next
    End Sub

    Private Function TeeBild(ByVal Farbe As Color, ByVal Kreuz As Boolean) As Bitmap
        Dim B As New Bitmap(16, 16)
        Using G As Graphics = Graphics.FromImage(B)
            G.Clear(Farbe)
            G.DrawRectangle(Pens.Gray, 0, 0, 15, 15)
            If Kreuz Then
                Dim P As Pen = IIf(Farbe = Color.Black Or Farbe = Color.Blue, Pens.White, Pens.Black)
                G.DrawLine(P, 2, 2, 13, 13)
                G.DrawLine(P, 13, 2, 2, 13)
            End If
        End Using
        TeeBild = B
    End Function
#End Region

#Region "Turnier"
    ''' <summary>
    ''' Legt eine neue Turnierserie (Zeile in TurnierDat) an und öffnet sie. Gibt die FileNr zurück.
    ''' </summary>
    Public Function NeueSerie(ByVal Name As String) As Short
        Dim FileNr As Short = 0
        command.Parameters.Clear()
        command.CommandText = "SELECT FileNr FROM TurnierDat"
        dataReader = command.ExecuteReader
        While dataReader.Read
            If dataReader("FileNr") > FileNr Then FileNr = dataReader("FileNr")
        End While
        dataReader.Close()
        FileNr += 1

        command.CommandText = "INSERT INTO TurnierDat (FileNr, Name, Logo) VALUES (?, ?, ?)"
        command.Parameters.AddWithValue("?", FileNr)
        command.Parameters.AddWithValue("?", Name)
        command.Parameters.AddWithValue("?", False)
        command.ExecuteNonQuery()
        command.Parameters.Clear()

        ÖffneSerie(FileNr)
        NeueSerie = FileNr
    End Function

    ''' <summary>
    ''' Macht die Serie FileNr zur aktuellen (File) und legt ihre Arbeitsdateien an; kein Tag offen.
    ''' </summary>
    Public Sub ÖffneSerie(ByVal FileNr As Short)
        Dim DtMng As New Dateienmanager
        ChDir(TempO)
        DtMng.Kille_TurnierDateien()
        File = Format(FileNr, "000")
        TurnAktuellNr = 0
        DtMng.Hole_TournamentDateien()
        Spielernummern()
        Mannschaftgesperrt = False
        toolstripLabel1.Text = TurnierName()
        toolstripLabel1.Tag = ""
        PrintCaption()
        PruefToolbar()
        DtMng = Nothing
    End Sub

    ''' <summary>
    ''' Öffnet Turniertag TurnierNr der Serie FileNr: Arbeitsdateien der Serie und des Tages.
    ''' </summary>
    Public Sub ÖffneTurnier(ByVal FileNr As Short, ByVal TurnierNr As Short)
        Dim DtMng As New Dateienmanager
        Dim Tage As DatumTyp
        ÖffneSerie(FileNr)
        TurnAktuellNr = TurnierNr
        DtMng.Hole_TurnierDateien(TurnAktuellNr)
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)
        toolstripLabel1.Text = TurnierName() & " - " & RTrim(Tage.Turnier)
        toolstripLabel1.Tag = ""
        PrintCaption()
        PruefToolbar()
        DtMng = Nothing
    End Sub

    ''' <summary>
    ''' Bereitet einen neuen Tag der offenen Serie vor (TurnAktuellNr, Datum.dat, NeuesTurnier);
    ''' FTag speichert ihn. Gibt die neue TurnierNr zurück.
    ''' </summary>
    Public Function NeuerTag() As Short
        Dim DtMng As New Dateienmanager
        Dim Tage As DatumTyp
        Dim Vorher As Short = 0
        Dim TNr As Integer
        ChDir(TempO)
        command.Parameters.Clear()
        command.CommandText = "SELECT TurnierNr FROM Datum WHERE FileNr = ?"
        command.Parameters.AddWithValue("?", CShort(Val(File)))
        dataReader = command.ExecuteReader
        While dataReader.Read
            If dataReader("TurnierNr") > Vorher Then Vorher = dataReader("TurnierNr")
        End While
        dataReader.Close()
        command.Parameters.Clear()

        DtMng.Kille_TurnierDateien()
        TurnAktuellNr = Vorher + 1
        TNr = TurnAktuellNr
        Tage.Initialize()
        Tage.Turnier = ""
        ' Vorgaben, wie FTag und FKlasse sie zeigen: Teilfaktor 1/1, Spielart Z
        Tage.RG(1) = 1 : Tage.RG(2) = 1
        Tage.SpArt_0 = "Z" : Tage.SpArt_1 = "Z" : Tage.SpArt_2 = "Z" : Tage.SpArt_3 = "Z" : Tage.SpArt_4 = "Z" : Tage.SpArt_5 = "Z"
        Tage.SpArtE_0 = "Z" : Tage.SpArtE_1 = "Z" : Tage.SpArtE_2 = "Z" : Tage.SpArtE_3 = "Z" : Tage.SpArtE_4 = "Z" : Tage.SpArtE_5 = "Z"
        ' Ein Folgetag übernimmt die Turnierdaten des letzten Tages (Turnierart usw.)
        If Vorher > 0 And Exists("Datum." & File) Then
            Dim Alt As DatumTyp, i As Short
            FileOpen(1, "Datum." & File, OpenMode.Random, , , Len(Alt))
            For i = 1 To LOF(1) / Len(Alt)
                FileGet(1, Alt, i)
                If Alt.TurnierNr = Vorher Then Tage = Alt
            Next
            FileClose(1)
        End If
        Tage.TurnierNr = TurnAktuellNr
        Tage.Datum = Format(Now, DatumRück)
        Tage.Gespielt = False
        ' Altersklassen und Einstellungen des neuen Tages (FTag löscht sie bei Abbruch wieder);
        ' Plätze und Preise vom letzten Tag, sonst aus den Vorlagen
        If Vorher > 0 Then
            DtMng.Hole_Listen_LetztSpiel(Vorher, TurnAktuellNr, False)
            DtMng.holeEinstellungen(Tage.Datum, Val(File), Vorher, TNr)
        Else
            holeAlterklassen(TNr)
            DtMng.holeEinstellungen(Tage.Datum, -1, 0, TNr)
        End If

        Tage.DatumUhrzeit = Now
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FilePut(1, Tage, 1)
        FileClose(1)

        NeuesTurnier = True
        ' Die Turnierart des ersten Tages hat FUmBlatt in TurnierCombo gelegt
        ErstesTurnier = (Vorher = 0)
        DtMng = Nothing
        NeuerTag = TurnAktuellNr
    End Function

    ''' <summary>
    ''' True, wenn der Tag TurnierNr der offenen Serie in der Datenbank steht.
    ''' </summary>
    Private Function TagGespeichert(ByVal TurnierNr As Short) As Boolean
        command.Parameters.Clear()
        command.CommandText = "SELECT TurnierNr FROM Datum WHERE FileNr = ? AND TurnierNr = ?"
        command.Parameters.AddWithValue("?", CShort(Val(File)))
        command.Parameters.AddWithValue("?", TurnierNr)
        dataReader = command.ExecuteReader
        TagGespeichert = dataReader.Read
        dataReader.Close()
        command.Parameters.Clear()
    End Function

    Private Function AnzahlTage() As Short
        command.Parameters.Clear()
        command.CommandText = "SELECT TurnierNr FROM Datum WHERE FileNr = ?"
        command.Parameters.AddWithValue("?", CShort(Val(File)))
        dataReader = command.ExecuteReader
        While dataReader.Read
            AnzahlTage += 1
        End While
        dataReader.Close()
        command.Parameters.Clear()
    End Function

    Private Function TagDaten() As DatumTyp
        Dim Tage As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        FileClose(1)
        TagDaten = Tage
    End Function
#End Region

#Region "Anzeige"
    ''' <summary>
    ''' Titelzeile mit dem aktuellen Turnier; FTag legt den neuen Text in toolstripLabel1.Tag ab.
    ''' </summary>
    Public Sub PrintCaption()
        Dim T As String
        With toolstripLabel1
            If CStr(.Tag) <> "" Then
                .Text = CStr(.Tag)
                .Tag = ""
            End If
            T = .Text
        End With
        Me.Text = IIf(DemoVers, TitelName & " - " & res("2029"), TitelName)
        If T <> "" Then Me.Text = Me.Text & " - [" & T & "]"
    End Sub

    ''' <summary>
    ''' Menü und Toolbar nach dem Stand: Serie offen, Tag offen.
    ''' </summary>
    Public Sub PruefToolbar()
        Dim Serie As Boolean = (File <> "")
        Dim Tag As Boolean = Serie And TurnAktuellNr > 0
        ' Die Ergebnisliste wertet die Scorekarten des Tages aus (Spiel.dat)
        Dim Karten As Boolean = Tag AndAlso Exists("Spiel.dat")
        ' Club-Mannschaften nur mit der Mannschaftswertung des Tages (FTag: Mannschaftsgröße ab 1), Teams nur an
        ' Tagen mit Paaren oder Teams (Teilnehmer ab 2), Lochspiel-Mannschaften nur mit Lochwettspiel
        Dim Tage As DatumTyp
        If Tag Then Tage = TagDaten()
        MnuNeuerTag.Enabled = Serie
        MnuKille.Enabled = Serie
        MnuJahr.Enabled = Serie
        TB_Jahr.Enabled = Serie
        MnuTag.Enabled = Tag
        MnuTeilnehmer.Enabled = Tag
        MnuTeams.Enabled = Tage.Teilnehmer > 1
        MnuMannschaft.Enabled = Tage.Mannschaft
        MnuLochMannschaft.Enabled = Tage.Lochspiel
        MnuStartliste.Enabled = Tag
        MnuStartlisteLoch.Enabled = Tag
        MnuLabel.Enabled = Tag AndAlso Exists("Startlst.dat")
        MnuErfassung.Enabled = Tag
        MnuScoreNeu.Enabled = Tag
        MnuScoreKorr.Enabled = Tag
        MnuScoreLösch.Enabled = Tag
        MnuVierer.Enabled = Karten
        TB_Tag.Enabled = Tag
        TB_Teilnehmer.Enabled = Tag
        TB_Startliste.Enabled = Tag
        TB_Score.Enabled = Tag
        TB_Vierer.Enabled = Karten
    End Sub

    ''' <summary>
    ''' Teilnehmerliste des aktuellen Tages.
    ''' </summary>
    Public Sub RufNamen()
        Me.TopMost = False
        FNaListe.ShowDialog()
        My.Forms.FNaListe = Nothing
    End Sub
#End Region

#Region "Menü Datei"
    Private Sub MnuNeueSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuNeueSerie.Click
        Dim Name As String
        Name = Trim(InputBox(res("2030"), TitelName))
        If Name = "" Then Exit Sub
        NeueSerie(Name)
    End Sub

    ''' <summary>
    ''' Füllt "Turnier öffnen" mit den Serien aus TurnierDat und ihren Tagen aus Datum.
    ''' </summary>
    Private Sub MnuDatei_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDatei.DropDownOpening
        Dim Serien As New List(Of ToolStripMenuItem)
        Dim S, T As ToolStripMenuItem
        MnuÖffnen.DropDownItems.Clear()
        command.Parameters.Clear()
        command.CommandText = "SELECT FileNr, Name FROM TurnierDat ORDER BY FileNr"
        dataReader = command.ExecuteReader
        While dataReader.Read
            S = New ToolStripMenuItem(CStr(RTrim(dataReader("Name"))))
            S.Tag = CShort(dataReader("FileNr"))
            AddHandler S.Click, AddressOf Serie_Click
            Serien.Add(S)
        End While
        dataReader.Close()
        For Each S In Serien
            command.CommandText = "SELECT TurnierNr, Turnier, Datum FROM Datum WHERE FileNr = ? ORDER BY TurnierNr"
            command.Parameters.AddWithValue("?", S.Tag)
            dataReader = command.ExecuteReader
            While dataReader.Read
                T = New ToolStripMenuItem(CStr(dataReader("TurnierNr")) & ". " & RTrim(dataReader("Turnier")) & "  " & SchreibDat(RTrim(dataReader("Datum"))))
                T.Tag = CShort(dataReader("TurnierNr"))
                AddHandler T.Click, AddressOf Tag_Click
                S.DropDownItems.Add(T)
            End While
            dataReader.Close()
            command.Parameters.Clear()
            MnuÖffnen.DropDownItems.Add(S)
        Next
        If MnuÖffnen.DropDownItems.Count = 0 Then MnuÖffnen.DropDownItems.Add(res("2031")).Enabled = False
    End Sub

    Private Sub Serie_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim S As ToolStripMenuItem = sender
        ' Eine Serie mit Tagen wird über einen ihrer Tage geöffnet
        If S.DropDownItems.Count > 0 Then Exit Sub
        ÖffneSerie(S.Tag)
    End Sub

    Private Sub Tag_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim T As ToolStripMenuItem = sender
        Dim S As ToolStripMenuItem = T.OwnerItem
        Cursor.Current = Cursors.WaitCursor
        ÖffneTurnier(S.Tag, T.Tag)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MnuSichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSichern.Click
        DatenSichern(Me)
    End Sub

    Private Sub MnuRollBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuRollBack.Click
        If MsgBox(res("2032"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, TitelName) <> MsgBoxResult.Yes Then Exit Sub
        Zurückholen()
    End Sub

    ''' <summary>
    ''' RollBack (Kopie aus TempO\backup) und wieder öffnen; danach ist kein Turnier offen.
    ''' </summary>
    Public Sub Zurückholen()
        ' Erst das offene Turnier schließen: die zurückgeholte Datenbank kennt es vielleicht nicht
        SchließeTurnier()
        connection.Close()
        RollBack()
        ÖffneDB()
    End Sub

    Private Sub MnuKille_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuKille.Click
        SchließeTurnier()
    End Sub

    ''' <summary>
    ''' Löscht die Arbeitsdateien der offenen Serie und des offenen Tages; danach ist nichts offen.
    ''' </summary>
    Public Sub SchließeTurnier()
        Dim DtMng As New Dateienmanager
        ChDir(TempO)
        DtMng.Kille_TournamentDateien()
        DtMng.Kille_TurnierDateien()
        File = ""
        TurnAktuellNr = 0
        toolstripLabel1.Text = ""
        toolstripLabel1.Tag = ""
        PrintCaption()
        PruefToolbar()
        DtMng = Nothing
    End Sub

    Private Sub MnuEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEnde.Click
        ' FormClosed ruft EndeProgramm
        Me.Close()
    End Sub
#End Region

#Region "Menü Turnier"
    Private Sub MnuNeuerTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuNeuerTag.Click
        Dim TNr As Short
        Me.TopMost = False
        ' Der erste Tag einer Serie wählt zuerst die Turnierart der Serie
        If AnzahlTage() = 0 Then
            Dim Art As System.Windows.Forms.DialogResult = FUmBlatt.ShowDialog()
            My.Forms.FUmBlatt = Nothing
            If Art <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End If
        TNr = NeuerTag()
        FTag.ShowDialog()
        My.Forms.FTag = Nothing
        ' FTag hat gespeichert, wenn der Tag in der Datenbank steht
        If TagGespeichert(TNr) Then
            ÖffneTurnier(CShort(Val(File)), TNr)
        Else
            ÖffneSerie(CShort(Val(File)))
        End If
    End Sub

    Private Sub MnuTag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTag.Click, TB_Tag.Click
        NeuesTurnier = False
        ErstesTurnier = (AnzahlTage() <= 1)
        TurnierCombo = TagDaten().Turnierart
        Me.TopMost = False
        FTag.ShowDialog()
        My.Forms.FTag = Nothing
        PrintCaption()
        PruefToolbar()
    End Sub

    Private Sub MnuTeilnehmer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTeilnehmer.Click, TB_Teilnehmer.Click
        RufNamen()
    End Sub

    Private Sub MnuTeams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTeams.Click
        Me.TopMost = False
        FTeam.ShowDialog()
        My.Forms.FTeam = Nothing
    End Sub

    Private Sub MnuPlätze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPlätze.Click
        Me.TopMost = False
        fplatzNeu.ShowDialog()
        My.Forms.fplatzNeu = Nothing
    End Sub

    Private Sub MnuMannschaft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuMannschaft.Click
        Me.TopMost = False
        FMannschaft.ShowDialog()
        My.Forms.FMannschaft = Nothing
        If Druck_Scorekarte Then ZeigeLabel()
    End Sub

    Private Sub MnuLochMannschaft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLochMannschaft.Click
        Me.TopMost = False
        FLochMannschaft.ShowDialog()
        My.Forms.FLochMannschaft = Nothing
        If Druck_Scorekarte Then ZeigeLabel()
    End Sub
#End Region

#Region "Menü Startliste"
    Private Sub MnuStartliste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStartliste.Click, TB_Startliste.Click
        ChDir(TempO)
        ' Ohne gespeicherte Startliste holt FStartliste die Vorgaben aus FVorStartliste
        If Not Exists("Startlst.dat") Then
            Me.TopMost = False
            If FVorStartliste.ShowDialog() <> DialogResult.OK Then
                My.Forms.FVorStartliste = Nothing
                Exit Sub
            End If
        End If
        Me.TopMost = False
        FStartliste.ShowDialog()
        My.Forms.FStartliste = Nothing
        My.Forms.FVorStartliste = Nothing
        ' Labels & Scorekarten nur mit gespeicherter Startliste
        PruefToolbar()
        If Druck_Scorekarte Then ZeigeLabel()
        ' "Fahnenpositionen" der Startliste: die Fahnenpositionen des Tages, von dort die Pin-Liste
        If Druck_Pin Then
            FPin.ShowDialog()
            My.Forms.FPin = Nothing
        End If
    End Sub

    Private Sub MnuStartlisteLoch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuStartlisteLoch.Click
        ChDir(TempO)
        If Not Exists("Startlst.dat") Then
            Me.TopMost = False
            If FVorStartliste.ShowDialog() <> DialogResult.OK Then
                My.Forms.FVorStartliste = Nothing
                Exit Sub
            End If
        End If
        Me.TopMost = False
        FStartlisteLoch.ShowDialog()
        My.Forms.FStartlisteLoch = Nothing
        My.Forms.FVorStartliste = Nothing
        PruefToolbar()
        If Druck_Scorekarte Then ZeigeLabel()
    End Sub

    Private Sub MnuLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLabel.Click
        ZeigeLabel()
    End Sub

    Private Sub ZeigeLabel()
        Me.TopMost = False
        FLabel.ShowDialog()
        My.Forms.FLabel = Nothing
    End Sub

    ' FLabel mit Tag "E" zeigt nur die Erfassungsbögen (ohne Startliste)
    Private Sub MnuErfassung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuErfassung.Click
        FLabel.Tag = "E"
        ZeigeLabel()
    End Sub
#End Region

#Region "Menü Ergebnisse"
    Private Sub Scorekarten(ByVal Flag As Short)
        ChDir(TempO)
        MFlag = Flag
        ErzeugeFScore(IIf(TagDaten()._9Lochturnier, 9, 18))
        PruefToolbar()
    End Sub

    Private Sub MnuScoreNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScoreNeu.Click, TB_Score.Click
        Scorekarten(1)
    End Sub

    Private Sub MnuScoreKorr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScoreKorr.Click
        Scorekarten(2)
    End Sub

    Private Sub MnuScoreLösch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuScoreLösch.Click
        Scorekarten(3)
    End Sub

    Private Sub MnuVierer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuVierer.Click, TB_Vierer.Click
        Me.TopMost = False
        FVierer.ShowDialog()
        My.Forms.FVierer = Nothing
    End Sub

    Private Sub MnuJahr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuJahr.Click, TB_Jahr.Click
        Me.TopMost = False
        If FRunden.ShowDialog() = DialogResult.OK Then
            ' FJahreswertung liest FRunden weiter, solange es offen ist
            If Not FJahreswertung.Visible Then FJahreswertung.ShowDialog()
            My.Forms.FJahreswertung = Nothing
        End If
        My.Forms.FRunden = Nothing
    End Sub
#End Region

End Class
