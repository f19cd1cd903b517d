Imports Xunit

Public Class StartTests
    Inherits ProgrammTest

    <Fact>
    Public Sub Start_setzt_Pfade_Sprache_Einstellungen_und_bleibt_Demoversion()
        Assert.Equal(Programmordner & "/", UrPfad.Replace("\", "/"))
        Assert.True(System.IO.Directory.Exists(TempO))
        Assert.Equal("D", Sprache)
        Assert.NotNull(reader)
        Assert.False(String.IsNullOrEmpty(res("115")))
        Assert.NotNull(Einstellung.Klasse)
        Assert.NotNull(Eigner)
        Assert.True(DemoVers)
        ' Ohne offenes Turnier legt der Start keine Einstellungen und keine Arbeitsdateien an
        Assert.Empty(Werte("SELECT TurnierNr FROM Einstellungen WHERE FileNr = 0", "TurnierNr"))
        Assert.False(System.IO.File.Exists(TempO & "/Datum.dat"))
        Assert.True(System.IO.File.Exists(TempO & "/SiegerNeu.docx"))
    End Sub
    ' Die Dialoge aus FStarts Menü (echtes ShowDialog über dem sichtbaren Hauptfenster) enden mit
    ' ihrem eigenen Knopf; danach ist das Hauptfenster wieder bedienbar. Unter Mono bleibt es
    ' gesperrt, wenn ein Dialog sich versteckt oder verwirft, statt sich zu schließen.
    <Fact>
    Public Sub Dialoge_aus_dem_Menü_geben_das_Hauptfenster_wieder_frei()
        Dim Meldung As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Meldung.Tick, Sub()
                                     For Each F As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                         If F.GetType().Name = "MessageBoxForm" Then F.DialogResult = System.Windows.Forms.DialogResult.OK : Exit For
                                         If TypeOf F Is FUmBlatt AndAlso F.Visible Then CType(F, FUmBlatt).Command1.PerformClick() : Exit For   ' Turnierart Einzel
                                     Next
                                 End Sub
        Meldung.Start()
        Try
            Programm.Show()     ' Load startet das Programm, Shown zeigt die Demo-Meldung
            Programm.NeueSerie("Dialogende")
            Bediene(Programm.MnuNeuerTag, Function() ValteVio.My.MyProject.Forms.FTag,
                    Sub()
                        Dim F = ValteVio.My.MyProject.Forms.FTag
                        F.Text1.Text = "Erster Tag"
                        F._Text5_0.Text = "3"
                        F._Text5_1.Text = "4"
                        SchreibeTestplatz(TurnAktuellNr)
                        F.Command1.PerformClick()    ' Speichern
                    End Sub)
            Assert.True(Programm.Enabled)
            Assert.Equal("Erster Tag", RTrim(Werte("SELECT Turnier FROM Datum WHERE FileNr = " & Val(File), "Turnier")(0)))
            Assert.False(Programm.MnuVierer.Enabled)    ' die Ergebnisliste erst mit Scorekarten (Spiel.dat)
            ' Club-Mannschaften erst, wenn der Tag die Mannschaftswertung hat (mit 0 Reihen warf FMannschaft)
            Assert.False(Programm.MnuMannschaft.Enabled)
            ' Teams nur an Tagen mit Paaren, Lochspiel-Mannschaften nur mit Lochwettspiel
            Assert.False(Programm.MnuTeams.Enabled)
            Assert.False(Programm.MnuLochMannschaft.Enabled)
            Bediene(Programm.MnuTag, Function() ValteVio.My.MyProject.Forms.FTag,
                    Sub()
                        Dim F = ValteVio.My.MyProject.Forms.FTag
                        F.C_Mannschaft.Checked = True
                        F.T_Mannschaft.Text = "2"
                        F.Command1.PerformClick()    ' Speichern
                    End Sub)
            Assert.True(Programm.MnuMannschaft.Enabled)
            Bediene(Programm.MnuTag, Function() ValteVio.My.MyProject.Forms.FTag, Sub() ValteVio.My.MyProject.Forms.FTag.Command2.PerformClick())   ' Abbrechen
            Assert.True(Programm.Enabled)
            Bediene(Programm.MnuPlätze, Function() ValteVio.My.MyProject.Forms.fplatzNeu, Sub() ValteVio.My.MyProject.Forms.fplatzNeu.Button1.PerformClick())   ' Zurück
            Assert.True(Programm.Enabled)
        Finally
            Meldung.Dispose()
            Programm.Hide()
        End Try
    End Sub

    ' Öffnet den Dialog über den Menüpunkt und bedient ihn, sobald er sichtbar ist.
    Private Shared Sub Bediene(ByVal Menü As System.Windows.Forms.ToolStripMenuItem, ByVal Dialog As Func(Of System.Windows.Forms.Form), ByVal Tu As Action)
        Dim T As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               If Not Dialog().Visible Then Exit Sub
                               T.Stop()
                               Tu()
                           End Sub
        T.Start()
        Menü.PerformClick()
        T.Dispose()
    End Sub

    ' Eine neue Serie und ein neuer Tag wie über das Menü, gespeichert wie FTag speichert
    ' (Speicher_Datum); geschlossen und wieder geöffnet nennt die Titelzeile beide.
    <Fact>
    Public Sub Serie_und_Tag_anlegen_schließen_und_wieder_öffnen()
        Dim FileNr As Short = Programm.NeueSerie("Clubmeisterschaft")
        Assert.Equal({CObj("Clubmeisterschaft")}, Werte("SELECT Name FROM TurnierDat WHERE FileNr = " & FileNr, "Name").ToArray())
        Assert.EndsWith("[Clubmeisterschaft]", Programm.Text)

        Dim TNr As Short = Programm.NeuerTag()
        Assert.Equal(1, TNr)
        Assert.True(NeuesTurnier)
        Dim Tage As DatumTyp
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(1, Tage, 1)
        Tage.Turnier = "Erster Tag"
        FilePut(1, Tage, 1)
        FileClose(1)
        Call New Dateienmanager().Speicher_Datum()

        Programm.SchließeTurnier()
        Assert.Equal("", MODULE1.File)
        Assert.False(System.IO.File.Exists(TempO & "/Datum.dat"))
        Assert.DoesNotContain("[", Programm.Text)

        Programm.MnuDatei.ShowDropDown()
        Assert.Equal("1. Erster Tag  " & Today.ToString("d", myDTFI), CType(Programm.MnuÖffnen.DropDownItems(0), System.Windows.Forms.ToolStripMenuItem).DropDownItems(0).Text)
        Programm.MnuDatei.HideDropDown()
        Programm.ÖffneTurnier(FileNr, TNr)
        Assert.Equal({"Erster Tag"}, Werte("SELECT Turnier FROM Datum WHERE FileNr = " & FileNr & " AND TurnierNr = 1", "Turnier").Select(Function(t) RTrim(t)).ToArray())
        Assert.Equal(FileNr, CShort(Val(MODULE1.File)))
        Assert.Equal(TNr, TurnAktuellNr)
        Assert.EndsWith("[Clubmeisterschaft - Erster Tag]", Programm.Text)
    End Sub

    ' Daten sichern (der Dateidialog wird vom Test beantwortet) schreibt eine Kopie; Zurückholen
    ' bringt den Stand beim Start zurück.
    <Fact>
    Public Sub Sichern_schreibt_Kopie_und_Zurückholen_bringt_den_Startstand()
        Dim Ziel As String = System.IO.Path.Combine(TempO, "Sicherung")
        System.IO.Directory.CreateDirectory(Ziel)
        Ziel = System.IO.Path.Combine(Ziel, DBMaster)
        Programm.NeueSerie("Nach dem Start")

        Dim Antwort As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Antwort.Tick, Sub() BeantworteDialoge(Ziel)
        Antwort.Start()
        DatenSichern(Programm)
        Antwort.Stop()
        Assert.True(System.IO.File.Exists(Ziel))
        Assert.Equal(New System.IO.FileInfo(UrPfad.Replace("\", "/") & "DATEN/" & DBMaster).Length, New System.IO.FileInfo(Ziel).Length)

        Programm.Zurückholen()
        Assert.Empty(Werte("SELECT Name FROM TurnierDat", "Name"))
        Assert.Equal("", MODULE1.File)
    End Sub

    ' Trägt im offenen Speichern-Dialog das Ziel ein und speichert; schließt die Meldung danach.
    Private Shared Sub BeantworteDialoge(ByVal Ziel As String)
        For Each F As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            If F Is Programm Then Continue For
            Dim Name = Steuerelemente(F).OfType(Of System.Windows.Forms.ComboBox)().FirstOrDefault(Function(c) c.Text = DBMaster)
            Dim Speichern = Steuerelemente(F).OfType(Of System.Windows.Forms.Button)().FirstOrDefault(Function(b) b.Text = "Save")
            If Name IsNot Nothing And Speichern IsNot Nothing Then
                Name.Text = Ziel
                Speichern.PerformClick()
            ElseIf F.GetType().Name = "MessageBoxForm" Then
                F.Close()
            End If
        Next
    End Sub

    Private Shared Function Steuerelemente(ByVal C As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
        Dim Alle As New List(Of System.Windows.Forms.Control)
        For Each K As System.Windows.Forms.Control In C.Controls
            Alle.Add(K)
            Alle.AddRange(Steuerelemente(K))
        Next
        Return Alle
    End Function
End Class
