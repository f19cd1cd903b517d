Imports System.Windows.Forms
Imports Xunit

' Die Dialoge des Turniertags, geöffnet wie FTag sie öffnet (ShowDialog der Standardinstanz), bedient,
' solange sie offen sind, und geprüft durch den Code, der liest, was sie speichern.
Public Class TagesdialogTests
    Inherits ProgrammTest

    ' Zeigt den Dialog modal und bedient ihn, sobald er sichtbar ist.
    Private Shared Sub Bediene(ByVal Dialog As Form, ByVal Tun As Action)
        ' An exception from Tun is held here and rethrown, wrapped, after ShowDialog returns, so a
        ' failing step fails the test instead of leaving the modal dialog open.
        Dim Fehler As Exception = Nothing
        ' A Windows Forms timer ticks on the UI thread inside the message loop that ShowDialog
        ' runs, so Tun can use the controls directly; the 30 ms interval only polls until the
        ' dialog is shown.
        Dim T As New Timer With {.Interval = 30}
        AddHandler T.Tick, Sub()
                               ' Ticks before the dialog is visible are skipped, and the timer
                               ' stops before Tun runs, so Tun runs once even if it takes longer
                               ' than the interval.
                               If Not Dialog.Visible Then Exit Sub
                               T.Stop()
                               Try
                                   Tun()
                               Catch ex As Exception
                                   Fehler = ex
                                   ' Closing the dialog lets ShowDialog return so the failure can
                                   ' be reported.
                                   Dialog.Close()
                               End Try
                           End Sub
        T.Start()
        ' Only Tun or the failure path can close the dialog, so Tun must end with a click that
        ' closes it or this call does not return.
        Dialog.ShowDialog()
        T.Dispose()
        If Fehler IsNot Nothing Then Throw New Exception("Beim Bedienen", Fehler)
    End Sub

    Public Sub New()
        ' Each test works in TempO and passes PlatzOrd.dat and Preise.dat to Tod first, because
        ' the tests below read these files back and expect only what their own dialog wrote.
        ChDir(TempO)
        Tod("PlatzOrd.dat")
        Tod("Preise.dat")
    End Sub

    <Fact>
    Public Sub Platzzuordnung_zwei_Abschlaege_werden_von_Startliste_und_Scoreeingabe_gelesen()
        Dim Platz As PlatzTyp
        Platz.Initialize()
        Platz.Name = "Am See"
        Platz.Bahnen = 2 : Platz.BahnenName = 1 : Platz.PPar = 72
        For i As Integer = 0 To 17
            ' Par is 5 on hole indexes 0, 3, 6, 9, 12 and 15 and 4 elsewhere; tee 3 is 300 + i
            ' long, tee 4 is 250 + i.
            Platz.Par(i) = If(i Mod 3 = 0, 5, 4) : Platz.Vor1(i) = i + 1 : Platz.NR(i) = i + 1
            Platz.Laenge(3, i) = 300 + i : Platz.Laenge(4, i) = 250 + i
        Next
        ' Men's ratings go on tee 3 and women's on tee 4, matching the two assignments made in the
        ' dialog.
        Platz.CR_m(0, 3) = 71.4 : Platz.Slope_m(0, 3) = 130
        Platz.CR_f(0, 4) = 74.1 : Platz.Slope_f(0, 4) = 128
        Speicher_Platz(Platz, "")

        Dim F = ValteVio.My.MyProject.Forms.FPLatzzuordnung
        Bediene(F, Sub()
                       F.ComboPlatz.SelectedIndex = 0
                       F.ComboFolge.SelectedIndex = 1 ' 2. Neun zuerst
                       F.ComboTee.SelectedIndex = 3 : F.ComboAbschlag.SelectedIndex = 0 : F.ComboGeschlecht.SelectedIndex = 0
                       F.CmdNeu.PerformClick()
                       F.ComboTee.SelectedIndex = 4 : F.ComboAbschlag.SelectedIndex = 1 : F.ComboGeschlecht.SelectedIndex = 1
                       F.CmdNeu.PerformClick()
                       F.Command1.PerformClick()
                   End Sub)
        F.Dispose()

        Dim Herren, Damen As PlatzZuordnungsTyp
        ' Records 1 and 2 hold the two assignments in the order CmdNeu added them, men first.
        HolePlatzDat(1, Herren)
        HolePlatzDat(2, Damen)
        Assert.Equal("Am See", RTrim(Herren.Name))
        Assert.Equal(TurnAktuellNr, Herren.TurnierNr)
        Assert.Equal({4S, 5S, 0S}, {Herren.Farbe, Damen.Farbe, Herren.AbschlagGeschlecht})
        Assert.Equal(71.4F, Herren.CR)
        Assert.Equal(130, Herren.Slope)
        Assert.Equal(74.1F, Damen.CR)
        Assert.Equal(128, Damen.Slope)
        ' 2. Neun zuerst: Loch 10 ist das erste
        Assert.Equal(10, Herren.NR(0))
        ' With the back nine first, index 0 is hole index 9: par 5 because 9 Mod 3 = 0, lengths
        ' 300 + 9 = 309 and 250 + 9 = 259.
        Assert.Equal(Platz.Par(9), Herren.Par(0))
        Assert.Equal(309, Herren.Laenge(0))
        Assert.Equal(259, Damen.Laenge(0))
        ' 78 is not Platz.PPar (72) but the sum of the hole pars above: 6 × 5 + 12 × 4.
        Assert.Equal(78, Herren.PPar)
    End Sub

    ' Eine Zeile ohne Langform wird nicht gespeichert und zählt nicht in die Nummerierung.
    <Fact>
    Public Sub Zwei_Altersklassen_erscheinen_im_Klassenfilter_der_Ergebnisse()
        Dim F = ValteVio.My.MyProject.Forms.FAlter
        Bediene(F, Sub()
                       F.Grid1.Rows.Clear()
                       ' The 120 in the first column of this row does not affect the numbering
                       ' either: Jugend becomes class 1 and Senioren class 2.
                       F.Grid1.Rows.Add(New Object() {120, "", "", 0, 0, 0})
                       F.Grid1.Rows.Add(New Object() {Nothing, "Jugend", "Jug", 2, 0, 18})
                       F.Grid1.Rows.Add(New Object() {Nothing, "Senioren", "Sen", 2, 50, 99})
                       F.Command1.PerformClick()
                   End Sub)
        F.Dispose()
        ' So füllen die Ergebnisse (FVierer) ihren Klassenfilter.
        Assert.Equal({"Jugend", "Senioren"}, Werte("SELECT Langform, Klasse FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " ORDER BY Altervon ASC;", "Langform").Select(Function(x) RTrim(CStr(x))).ToArray())
        Assert.Equal("Jugend", RTrim(Langform_Alter(1S)))
        Assert.Equal("Sen", RTrim(Kurzform_Alter(2S)))
    End Sub

    <Fact>
    Public Sub Preise_fuer_zwei_Plaetze_werden_von_der_Siegerehrung_gelesen()
        Dim F = ValteVio.My.MyProject.Forms.FPreise
        Bediene(F, Sub()
                       Dim G = F.Grid1
                       Dim Wertung = CType(G.Columns(0), DataGridViewComboBoxColumn).Items
                       Dim Klasse = CType(G.Columns(1), DataGridViewComboBoxColumn).Items
                       G.Rows.Add(New Object() {Wertung(1), Klasse(1), "Alle", "", "", 2, 0, False, False})
                       G.Rows.Add(New Object() {Wertung(1), Klasse(0), "Herren", "", "", 1, 0, True, False})
                       F.Command1.PerformClick()
                   End Sub)
        F.Dispose()
        Dim Preis As PreisTyp
        Dim Gelesen As New List(Of String)
        FileOpen(1, "Preise.dat", OpenMode.Random, , , Len(Preis))
        ' The record count is the file length divided by the record size; FileGet numbers records
        ' from 1.
        For i As Integer = 1 To CInt(LOF(1) / Len(Preis))
            FileGet(1, Preis, i)
            Gelesen.Add(Preis.Spielgroup & "/" & Preis.Klasse & "/" & Preis.Geschlecht & "/" & Preis.Anzahl & "/" & Preis.BruttovorNetto)
        Next
        FileClose(1)
        ' The saved order differs from the grid order: the Herren row (Klasse item 0, stored as 1)
        ' comes first, and the text Alle is stored as Geschlecht 2, Herren as 0.
        Assert.Equal({"1/1/0/1/True", "1/2/2/2/False"}, Gelesen.ToArray())
        ' The Preise table holds the same two rows, with Anzahl 1 and 2.
        Assert.Equal({1, 2}, Werte("SELECT Anzahl FROM Preise WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr, "Anzahl").Select(Function(x) CInt(x)).ToArray())
    End Sub

    <Fact>
    Public Sub Lochspielpunkte_werden_gespeichert_und_wieder_gezeigt()
        Dim F = ValteVio.My.MyProject.Forms.FLochwertung
        Bediene(F, Sub()
                       F.SpinSieg.Value = 2
                       F.SpinAllsquare.Value = 1
                       ' Each value is saved as a whole part in _T1 and tenths in _T2: 2 gives 2
                       ' and 0, 0.5 gives 0 and 5.
                       F.SpinNiederlage.Value = 0.5D
                       F.Command1.PerformClick()
                   End Sub)
        F.Dispose()
        Dim Zeile = "SELECT * FROM Lochspielwertung WHERE FileNr = " & Val(File)
        Assert.Equal({2, 0, 1, 0, 0, 5}, {"Sieg_T1", "Sieg_T2", "Allsquare_T1", "Allsquare_T2", "Niederlage_T1", "Niederlage_T2"}.Select(Function(S) CInt(Werte(Zeile, S).Single())).ToArray())
        Dim Gezeigt As Decimal() = Nothing
        ' After Dispose the default instance is a new form, so the shown values must come from
        ' what was saved.
        F = ValteVio.My.MyProject.Forms.FLochwertung
        Bediene(F, Sub()
                       Gezeigt = {F.SpinSieg.Value, F.SpinAllsquare.Value, F.SpinNiederlage.Value}
                       F.Command2.PerformClick()
                   End Sub)
        F.Dispose()
        ' Loading joins the parts again: 0 and 5 become 0.5.
        Assert.Equal({2D, 1D, 0.5D}, Gezeigt)
    End Sub
End Class
