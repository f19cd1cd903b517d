Imports System.Drawing
Imports System.IO
Imports Xunit

' Turniertag: FTag legt einen Tag an und ändert ihn (aus FStarts Menü), FKlasse die Nettoklassen,
' FEinstellungen die Berechnungseinstellungen, LogoDatei das Logo der Serie.
Public Class TurniertagTests
    Inherits ProgrammTest

    ' Führt Aktion aus, sobald der Dialog Fenster sichtbar ist (ein Timer tickt in dessen Schleife).
    Private Shared Function Antworte(ByVal Fenster As String, ByVal Aktion As Action) As System.Windows.Forms.Timer
        ' Polls every 100 ms for a visible form matching by Name or by type name. It stops and
        ' disposes itself before Aktion, so Aktion runs once even when it opens further modal
        ' dialogs. It must be started before the call that blocks. The returned timer lets a
        ' caller dispose it if the window never appears.
        Dim T As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               For Each F As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                   If F.Visible AndAlso (F.Name = Fenster Or F.GetType().Name = Fenster) Then
                                       T.Stop()
                                       T.Dispose()
                                       Aktion()
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ' Die Platzzuordnung des Tages, wie FPLatzzuordnung sie schreibt: ein Platz, zwei Neunen.
    Private Shared Sub SchreibePlatzOrd()
        Dim Satz As PlatzZuordnungsTyp
        ' Initialize sizes the fixed arrays Par, Vor and NR before they are filled and before
        ' Len(Satz) sets the record length.
        Satz.Initialize()
        Satz.TurnierNr = TurnAktuellNr
        Satz.Name = "Testplatz"
        Satz.Platzfolge = "1. Neun·2. Neun"
        Satz.PPar = 72
        Satz.CR = 72
        Satz.Slope = 130
        Satz.Farbe = 3
        Satz.Geschlecht = 2
        ' Eighteen holes of par 4 add up to the PPar of 72; Vor and NR simply number the holes 1
        ' to 18.
        For i As Integer = 0 To 17
            Satz.Par(i) = 4 : Satz.Vor(i) = i + 1 : Satz.NR(i) = i + 1
        Next
        ' Written as record 1 of PlatzOrd.dat. The tests call this inside the FTag handler just
        ' before saving, so the day has a course assignment when FTag stores it.
        FileOpen(9, "PlatzOrd.dat", OpenMode.Random, , , Len(Satz))
        FilePut(9, Satz, 1)
        FileClose(9)
    End Sub

    ' Speichert den Tag (Command1). Lehnt FTag mit einer Meldung ab, wird sie beantwortet, der Tag
    ' verworfen (Command2) und der Titel der Meldung zurückgegeben.
    Private Shared Function Speichere(ByVal F As FTag) As String
        Dim Meldung As String = ""
        ' Armed before Command1, because a rejecting FTag shows a modal box that blocks
        ' PerformClick; setting DialogResult closes that box, and its title is kept as the result.
        Dim Frage = Antworte("MessageBoxForm", Sub()
                                                   For Each M As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                                       If M.GetType().Name = "MessageBoxForm" Then Meldung = M.Text : M.DialogResult = System.Windows.Forms.DialogResult.OK : Exit For
                                                   Next
                                               End Sub)
        F.Command1.PerformClick()
        ' Disposed in any case: when no message came, the timer would otherwise keep polling and
        ' could answer a box in a later step.
        Frage.Dispose()
        ' After a rejection FTag is still open; Command2 discards the day so the modal FTag closes
        ' and the menu call returns.
        If Meldung <> "" Then F.Command2.PerformClick()
        Return Meldung
    End Function

    Private Shared Function Tag1() As DatumTyp
        Dim Tage As DatumTyp
        ' Reads the first record straight from Datum.dat, independent of the database table, to
        ' check what the file itself holds.
        FileOpen(9, "Datum.dat", OpenMode.Random, , , Len(Tage))
        FileGet(9, Tage, 1)
        FileClose(9)
        Return Tage
    End Function

    ' Neuer Tag aus dem Menü "Neuer Tag": die Turnierart der neuen Serie in FUmBlatt, dann in FTag
    ' Name, Datum, Stechregel, Rundenbegrenzung.
    Private Shared Sub LegeTagAn(ByVal Name As String, Optional ByVal Art As Integer = 2)
        Programm.NeueSerie("Serie " & Name)
        ' Both watchers are armed before the menu click, because MnuNeuerTag blocks first in
        ' FUmBlatt and then in FTag. List1's index becomes the stored Turnierart, 2 by default.
        Antworte("FUmBlatt", Sub()
                                 ValteVio.My.MyProject.Forms.FUmBlatt.List1.SelectedIndex = Art
                                 ValteVio.My.MyProject.Forms.FUmBlatt.Command1.PerformClick()
                             End Sub)
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     F.Text1.Text = Name
                     ' The hard tie-break option and round limits 3 and 4 are read back by the
                     ' first test as Stechen 3 and "3/4".
                     F.DatumP.Value = New Date(2024, 5, 18)
                     F.RBStechenSchwer.Checked = True
                     F._Text5_0.Text = "3"
                     F._Text5_1.Text = "4"
                     ' The course assignment is written while FTag is open, just before saving.
                     SchreibePlatzOrd()
                     F.Command1.PerformClick()
                 End Sub)
        Programm.MnuNeuerTag.PerformClick()
    End Sub

    <Fact>
    Public Sub Neuer_Tag_wird_gespeichert_und_wieder_gelesen()
        LegeTagAn("Preis des Clubs")
        ' The first day of a new series gets number 1, and the date is stored as year, month and
        ' day digits in one string.
        Assert.Equal(1, TurnAktuellNr)
        Assert.Equal("Preis des Clubs", RTrim(Werte("SELECT Turnier FROM Datum WHERE FileNr = " & Val(File) & " AND TurnierNr = 1", "Turnier")(0)))
        Assert.Equal("20240518", Werte("SELECT Datum FROM Datum WHERE FileNr = " & Val(File), "Datum")(0).ToString())
        Assert.Equal(2L, CLng(Werte("SELECT Turnierart FROM Datum WHERE FileNr = " & Val(File), "Turnierart")(0)))
        Assert.Equal(3L, CLng(Werte("SELECT Stechen FROM Datum WHERE FileNr = " & Val(File), "Stechen")(0)))

        ' Wieder öffnen (Menü "Turniertag"): die Maske zeigt den gespeicherten Tag; Abbrechen ändert nichts.
        Dim Name As String = "", Art As Integer = -1, Datum As Date, Schwer As Boolean, RG As String = ""
        ' Reopening through MnuTag loads the saved day into FTag; all values are captured before
        ' Command2 cancels.
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     Name = F.Text1.Text : Art = F.Combo2.SelectedIndex : Datum = F.DatumP.Value
                     Schwer = F.RBStechenSchwer.Checked : RG = F._Text5_0.Text & "/" & F._Text5_1.Text
                     F.Command2.PerformClick()
                 End Sub)
        Programm.MnuTag.PerformClick()
        Assert.Equal("Preis des Clubs", Name)
        Assert.Equal(2, Art)
        Assert.Equal(New Date(2024, 5, 18), Datum.Date)
        Assert.True(Schwer)
        Assert.Equal("3/4", RG)
        ' After the cancel, Datum.dat still has the saved name.
        Assert.Equal("Preis des Clubs", RTrim(Tag1().Turnier))
    End Sub

    <Fact>
    Public Sub Neuer_Tag_nimmt_kein_Datum_vor_2016()
        Programm.NeueSerie("Alt")
        Dim Abgelehnt As Boolean
        ' FUmBlatt is accepted with its preselected type.
        Antworte("FUmBlatt", Sub() ValteVio.My.MyProject.Forms.FUmBlatt.Command1.PerformClick())
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     Try
                         ' FTag's date picker refuses this date with ArgumentOutOfRangeException,
                         ' which a DateTimePicker throws for a value below its MinDate.
                         F.DatumP.Value = New Date(2015, 12, 31)
                     Catch ex As ArgumentOutOfRangeException
                         Abgelehnt = True
                     End Try
                     ' Cancelling here must leave no Datum row for the series.
                     F.Command2.PerformClick()
                 End Sub)
        Programm.MnuNeuerTag.PerformClick()
        Assert.True(Abgelehnt)
        ' Abgebrochen: kein Tag in der Datenbank
        Assert.Empty(Werte("SELECT TurnierNr FROM Datum WHERE FileNr = " & Val(File), "TurnierNr"))
    End Sub

    ' Der erste Tag einer neuen Serie fragt nach der Turnierart (Abbrechen legt keinen Tag an); FTag
    ' zeigt sie und speichert den Tag mit dem Teilfaktor, den NeuerTag vorgibt. Ein Folgetag fragt
    ' nicht und behält die Art der Serie.
    <Fact>
    Public Sub Erster_Tag_waehlt_die_Turnierart_Folgetag_behaelt_sie()
        Programm.NeueSerie("Vierer-Serie")
        ' Cancelling the type choice must keep FTag from opening at all, so Ohne never fires and
        ' has to be disposed by hand.
        Antworte("FUmBlatt", Sub() ValteVio.My.MyProject.Forms.FUmBlatt.Command2.PerformClick())
        Dim TagOffen As Boolean
        Dim Ohne = Antworte("FTag", Sub()
                                        TagOffen = True
                                        ValteVio.My.MyProject.Forms.FTag.Command2.PerformClick()
                                    End Sub)
        Programm.MnuNeuerTag.PerformClick()
        Ohne.Dispose()
        Assert.False(TagOffen)
        Assert.Empty(Werte("SELECT TurnierNr FROM Datum WHERE FileNr = " & Val(File), "TurnierNr"))
        ' With no day created, TurnAktuellNr stays 0.
        Assert.Equal(0, TurnAktuellNr)

        Dim Gezeigt As String = "", Meldung As String = ""
        Antworte("FUmBlatt", Sub()
                                 ' Index 3 selects the type FTag then shows as Vierer in Label14,
                                 ' with preset round limits 1/1; the saved row has Turnierart 3
                                 ' and Teilnehmer 2.
                                 ValteVio.My.MyProject.Forms.FUmBlatt.List1.SelectedIndex = 3
                                 ValteVio.My.MyProject.Forms.FUmBlatt.Command1.PerformClick()
                             End Sub)
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     Gezeigt = F.Label14.Text & " " & F._Text5_0.Text & "/" & F._Text5_1.Text
                     F.Text1.Text = "Vierer-Preis"
                     SchreibePlatzOrd()
                     ' Speichere returns an empty string only when FTag saved without any message.
                     Meldung = Speichere(F)
                 End Sub)
        Programm.MnuNeuerTag.PerformClick()
        Assert.Equal("Vierer 1/1", Gezeigt)
        Assert.Equal("", Meldung)
        Dim Zeile As String = "SELECT * FROM Datum WHERE FileNr = " & Val(File) & " AND TurnierNr = 1"
        Assert.Equal({3L, 2L, 1L, 1L}, {"Turnierart", "Teilnehmer", "RG_1", "RG_2"}.Select(Function(S) CLng(Werte(Zeile, S)(0))).ToArray())

        Dim Art As Integer = -1, Frei As Boolean = True
        ' A follow-up day skips FUmBlatt, so only FTag is answered; its type combo shows 3 and is
        ' disabled.
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     Art = F.Combo2.SelectedIndex : Frei = F.Combo2.Enabled
                     F.Command2.PerformClick()
                 End Sub)
        Programm.MnuNeuerTag.PerformClick()
        Assert.Equal(3, Art)
        Assert.False(Frei)
    End Sub

    ' Ein Einzeltag speichert den CR-Ausgleich "in den Brutto-Unterschied einrechnen": FTag verlangt
    ' dafür die Spielart Z in allen Klassen, die NeuerTag vorgibt.
    <Fact>
    Public Sub Einzeltag_speichert_CR_Ausgleich_im_Brutto_Unterschied()
        Programm.NeueSerie("Einzelserie")
        Dim Meldung As String = ""
        Antworte("FUmBlatt", Sub() ValteVio.My.MyProject.Forms.FUmBlatt.Command1.PerformClick())
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     F.Text1.Text = "Monatspreis"
                     ' Including the CR adjustment in the gross difference is stored as
                     ' CrAusgleich 2, and the empty Meldung shows FTag accepted it without
                     ' objection.
                     F.CheckCRAusgleich.Checked = True
                     F.OptBruttounterschied.Checked = True
                     SchreibePlatzOrd()
                     Meldung = Speichere(F)
                 End Sub)
        Programm.MnuNeuerTag.PerformClick()
        Assert.Equal("", Meldung)
        Assert.Equal(2L, CLng(Werte("SELECT CrAusgleich FROM Datum WHERE FileNr = " & Val(File) & " AND TurnierNr = 1", "CrAusgleich")(0)))
    End Sub

    <Fact>
    Public Sub Einstellungen_laden_Standardwerte_und_werden_gespeichert()
        LegeTagAn("Einstellungstag")
        ' Handimax 360 in the database shows as 36 in SpHandimax, so the setting is stored at ten
        ' times its displayed value.
        command.CommandText = "UPDATE Einstellungen SET Handimax = 360 WHERE FileNr = " & Val(File) & " AND TurnierNr = 1"
        command.ExecuteNonQuery()
        Dim Vorher As Decimal, Standard As Decimal
        ' Wie FTags Button3 "Einstellungen" den Dialog öffnet
        Antworte("FEinstellungen", Sub()
                                       Dim E = ValteVio.My.MyProject.Forms.FEinstellungen
                                       Vorher = E.SpHandimax.Value
                                       ' Command6 loads 54, which matches the 540 stored in the
                                       ' standard row with FileNr -1 and TurnierNr 0.
                                       E.Command6.PerformClick()      ' Standardwerte laden
                                       Standard = E.SpHandimax.Value
                                       ' 30.5 is saved for this day as 305 and is also in effect
                                       ' at once through Einstellung.StammMax.
                                       E.SpStammmax.Value = 30.5D
                                       ' die Frage "Speichern?" mit Ja beantworten
                                       Antworte("MessageBoxForm", Sub() KlickeJa())
                                       E.Command1.PerformClick()
                                   End Sub)
        ' The dialog is shown directly here; after saving, its Tag is "OK".
        ValteVio.My.MyProject.Forms.FEinstellungen.ShowDialog()
        Assert.Equal("OK", ValteVio.My.MyProject.Forms.FEinstellungen.Tag)
        Assert.Equal(36D, Vorher)
        Assert.Equal(54D, Standard)
        Assert.Equal(540L, CLng(Werte("SELECT Handimax FROM Einstellungen WHERE FileNr = -1 AND TurnierNr = 0", "Handimax")(0)))
        Assert.Equal(305L, CLng(Werte("SELECT Stammmax FROM Einstellungen WHERE FileNr = " & Val(File) & " AND TurnierNr = 1", "Stammmax")(0)))
        Assert.Equal(305, Einstellung.StammMax)
    End Sub

    ' Beantwortet das offene Meldungsfenster mit "Ja".
    Private Shared Sub KlickeJa()
        For Each Fenster As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If Fenster.GetType().Name = "MessageBoxForm" Then
                ' Setting DialogResult closes the modal box with Yes; only the first box found is
                ' answered.
                Fenster.DialogResult = System.Windows.Forms.DialogResult.Yes
                Exit Sub
            End If
        Next
    End Sub

    <Fact>
    Public Sub Logo_wird_gespeichert_und_als_Datei_geholt()
        Programm.NeueSerie("Logoserie")
        ' A 16×12 PNG with one red pixel is written to TempO as the logo source.
        Dim Bild As String = Path.Combine(TempO, "testlogo.png")
        Using B As New Bitmap(16, 12), S As New MemoryStream()
            B.SetPixel(3, 4, Color.Red)
            B.Save(S, System.Drawing.Imaging.ImageFormat.Png)
            System.IO.File.WriteAllBytes(Bild, S.ToArray())
        End Using
        ' A new series has no logo; after L_Speichern it has one.
        Assert.False(LogoDatei(L_Exists))
        Assert.True(LogoDatei(L_Speichern, Bild))
        Assert.True(LogoDatei(L_Exists))
        Dim Heraus As String = ""
        ' L_Holen writes the logo back to a file whose path comes back in Heraus. That file is
        ' byte for byte the same as the source and ends in .png.
        Assert.True(LogoDatei(L_Holen, Heraus))
        Assert.True(System.IO.File.Exists(Heraus))
        Assert.EndsWith(".png", Heraus)
        Assert.Equal(System.IO.File.ReadAllBytes(Bild), System.IO.File.ReadAllBytes(Heraus))
        ' Wie FTag das geholte Logo prüft: das Bild lässt sich laden
        Using Geladen As Image = Image.FromFile(Heraus)
            Assert.Equal(16, Geladen.Width)
        End Using
    End Sub
    <Fact>
    Public Sub Klassen_werden_berechnet_gespeichert_und_Abbrechen_laesst_sie()
        ' Type index 0 is passed for this day instead of the default 2.
        LegeTagAn("Klassenturnier", 0)
        ' Sieben Spieler mit Stammvorgabe 2, 4 … 14: drei Klassen zu 3, 2 und 2 Spielern, Grenzen 6 und 10
        For i As Integer = 1 To 7
            ' Handicaps are 2·i, so 2 to 14. i Mod 2 gives three players Geschlecht 0 and four
            ' Geschlecht 1, which matches the Herren count of 3 read later.
            command.CommandText = "INSERT INTO Namelist (FileNr, TurnierNr, Name, NR, Geschlecht, Stamm, Pro, Club, XAlter, Jahrgang) VALUES (" & Val(File) & ", 1, 'Spieler " & i & "', " & i & ", " & (i Mod 2) & ", " & (2 * i) & ", False, 'GC', 40, 1984)"
            command.ExecuteNonQuery()
        Next
        ' Menü "Turniertag", "Einzelwertung" (Command6): berechnen, speichern; danach speichert FTag den Tag.
        ' Die Spielerzahlen folgen dem Wechsel Damen/Herren und der Berechnung.
        Dim Herren As String = "", Gezaehlt As String = ""
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     ' FKlasse is watched from inside the FTag handler because Command6 opens it
                     ' modally; once it closes, Command1 saves the day.
                     Antworte("FKlasse", Sub()
                                             Dim K = ValteVio.My.MyProject.Forms.FKlasse
                                             K.Option2.Checked = True         ' Herren, wie die Damen eine Klasse
                                             Herren = K._TSpieler_0.Text
                                             K.Check1.Checked = True          ' alle Spieler zusammen
                                             K._Klasse_2.Checked = True       ' drei Klassen
                                             ' Three classes over handicaps 2 to 14 with bounds 6
                                             ' and 10 hold 2, 4, 6 in the first, 8, 10 in the
                                             ' second and 12, 14 in the third, hence 3,2,2.
                                             K.Command3.PerformClick()        ' Berechnen
                                             Gezaehlt = K._TSpieler_0.Text & "," & K._TSpieler_1.Text & "," & K._TSpieler_2.Text
                                             K.Command1.PerformClick()        ' Speichern
                                         End Sub)
                     F.Command6.PerformClick()
                     F.Command1.PerformClick()
                 End Sub)
        Programm.MnuTag.PerformClick()
        ' Einzelwertung is reset on the way out of FKlasse.
        Assert.False(Einzelwertung)     ' endet mit FKlasse, sonst zeigte die Jahreswertung Teamtage einzeln
        Assert.Equal("3", Herren)
        Assert.Equal("3,2,2", Gezaehlt)
        Dim Zeile As String = "SELECT * FROM Datum WHERE FileNr = " & Val(File) & " AND TurnierNr = 1"
        Assert.Equal(3L, CLng(Werte(Zeile, "KlasseMe")(0)))
        Assert.Equal(6.0, CDbl(Werte(Zeile, "KlHandiME_0")(0)))
        Assert.Equal(10.0, CDbl(Werte(Zeile, "KlHandiME_1")(0)))
        ' The last of the three classes has no upper bound stored, so its field is 0.
        Assert.Equal(0.0, CDbl(Werte(Zeile, "KlHandiME_2")(0)))
        ' Noch einmal: FTag zeigt die Klassen wieder; geändert und abgebrochen bleibt der Tag, wie er war.
        Dim Gezeigt As String = ""
        Antworte("FTag", Sub()
                     Dim F = ValteVio.My.MyProject.Forms.FTag
                     Antworte("FKlasse", Sub()
                                             Dim K = ValteVio.My.MyProject.Forms.FKlasse
                                             ' The bounds come back split into tens and ones
                                             ' combos, shown as 6,0 and 10,0.
                                             Gezeigt = K._Zehner_0.Text & "," & K._Einser_0.Text & "/" & K._Zehner_1.Text & "," & K._Einser_1.Text
                                             K._Zehner_0.SelectedIndex = 2
                                             ' Changed, then cancelled with Command2. FTag still
                                             ' saves afterwards, yet the class count and bounds
                                             ' stay 3, 6 and 10.
                                             K.Command2.PerformClick()
                                         End Sub)
                     F.Command6.PerformClick()
                     F.Command1.PerformClick()
                 End Sub)
        Programm.MnuTag.PerformClick()
        Assert.Equal("6,0/10,0", Gezeigt)
        Assert.Equal(3, CInt(Tag1().KlasseE))
        Assert.Equal(6.0!, Tag1().KlHandiE_m(0))
        Assert.Equal(10.0, CDbl(Werte(Zeile, "KlHandiME_1")(0)))
    End Sub

End Class
