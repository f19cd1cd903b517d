Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Plätze (fplatzNeu) so, wie FStart sie öffnet: Menü Plätze, darin Neu/Ändern/Anzeigen/Löschen.
' Die Dialoge (fplatzNeu, die Auswahllisten, die Rückfragen) werden vom Test bedient, während sie offen sind.
Public Class PlatzTests
    Inherits ProgrammTest

    ''' <summary>
    ''' Returns the default instance of fplatzNeu, the same one FStart's menu opens, so fields read
    ''' here are those of the form the test is operating.
    ''' </summary>
    Private Shared ReadOnly Property Platz As fplatzNeu
        Get
            Return ValteVio.My.MyProject.Forms.fplatzNeu
        End Get
    End Property

    ' Texte der Meldungen, die während eines Tests aufgingen, und die Antwort, die sie bekommen.
    Private Shared Meldungen As New List(Of String)
    ''' <summary>
    ''' Shared, so a test that needs another answer must set it back afterwards, or later tests
    ''' would get that answer too.
    ''' </summary>
    Private Shared Antwort As DialogResult = DialogResult.Yes

    ' Öffnet fplatzNeu über FStarts Menü, bedient es mit Tun und schließt es. Meldungsfenster, die
    ' dabei aufgehen, bekommen Antwort.
    Private Shared Sub BedienePlätze(ByVal Tun As Action)
        ' Cleared on each call, so the counts asserted after a BedienePlätze call cover only that
        ' call.
        Meldungen.Clear()
        Dim Fehler As Exception = Nothing
        ' Every 30 ms this looks for a visible message-box form, reads its text from the
        ' non-public field msgbox_text and closes it by setting DialogResult to Antwort; Exit For
        ' handles at most one box per tick.
        Dim M As New Timer With {.Interval = 30}
        AddHandler M.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.GetType().Name.Contains("MessageBox") AndAlso F.Visible Then
                                       Meldungen.Add(CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                       F.DialogResult = Antwort
                                       Exit For
                                   End If
                               Next
                           End Sub
        ' T fires once, after the menu has shown fplatzNeu modally, so Tun runs inside that form's
        ' message loop; it stops itself first so that modal loops opened by Tun do not call it
        ' again.
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               Try
                                   Tun()
                               Catch ex As Exception
                                   ' The exception is kept rather than thrown here, so Button1 is
                                   ' still clicked and the form closes; otherwise
                                   ' MnuPlätze.PerformClick would never return.
                                   Fehler = ex
                               End Try
                               Platz.Button1.PerformClick()
                           End Sub
        M.Start()
        T.Start()
        ' This call blocks until fplatzNeu is closed, which is why both timers are started before
        ' it and disposed only after it.
        Programm.MnuPlätze.PerformClick()
        T.Dispose()
        M.Dispose()
        ' The failure from inside the form is rethrown as the inner exception, so a failed Assert
        ' inside Tun fails the test.
        If Fehler IsNot Nothing Then Throw New Exception("Beim Bedienen", Fehler)
    End Sub

    ' Bedient den nächsten modalen Dialog (Auswahlliste), sobald er offen ist.
    Private Shared Sub BedieneDialog(ByVal Dialog As Func(Of Form), ByVal Tun As Action(Of Form))
        ' BedieneDialog returns at once; the timer only acts once the dialog is visible, so it
        ' must be called before the menu click that opens the dialog modally.
        Dim T As New Timer With {.Interval = 30}
        AddHandler T.Tick, Sub()
                               Dim D As Form = Dialog()
                               ' Dialog is called on every tick, so the form instance is looked up
                               ' again each time; until the dialog is visible, nothing happens.
                               If Not D.Visible Then Exit Sub
                               T.Stop()
                               Tun(D)
                           End Sub
        T.Start()
    End Sub

    ' Ein Klick des Benutzers: MouseDown, Klick, MouseUp.
    Private Shared Sub Klick(ByVal C As Control)
        Dim E As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        ' Focus moves first, as with a real click, so the control edited last loses focus before
        ' the click is handled.
        C.Focus()
        ' OnMouseDown and OnMouseUp are protected and are invoked by reflection, so MouseDown and
        ' MouseUp handlers run; only a RadioButton or Button also gets PerformClick.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {E})
        If TypeOf C Is RadioButton Then CType(C, RadioButton).PerformClick() Else If TypeOf C Is Button Then CType(C, Button).PerformClick()
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {E})
    End Sub

    ' Die Feldreihen (Par, Index, Längen, Abschläge), die fplatzNeu zur Laufzeit anlegt.
    Private Shared Function Reihe(Of T)(ByVal Name As String) As T()
        ' Reads a non-public instance field of fplatzNeu by name; the value is cast to T(), so the
        ' name must match the field and T its element type.
        Return CType(GetType(fplatzNeu).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Platz), T())
    End Function

    ''' <summary>
    ''' The first nine sum to 36 and the second nine also sum to 36, giving par 72 for the whole
    ''' course.
    ''' </summary>
    Private Shared ReadOnly Pars() As Integer = {4, 3, 5, 4, 4, 3, 4, 5, 4, 4, 4, 3, 5, 4, 3, 4, 5, 4}

    ' Ein neuer 18-Loch-Platz mit Längen für zwei Abschläge (Blau: Herren 71,4/130; Rot: Herren
    ' 69,8/125 und Damen 74,1/128), gespeichert mit OK.
    Private Shared Sub GibPlatzEin(ByVal Name As String, Optional ByVal OhnePar As Integer = -1)
        ' OhnePar leaves that hole's par empty; for example, OhnePar 4 blanks hole 5, which the
        ' last test expects to be rejected.
        Dim TPar = Reihe(Of TextBox)("TPar"), TVor1 = Reihe(Of TextBox)("TVor1"), Laenge = Reihe(Of TextBox)("Laenge")
        Dim Tee = Reihe(Of RadioButton)("RB_Tee")
        Platz.Combo3.Text = Name
        Assert.True(Platz.Option18.Checked)
        Platz.CheckLänge.Checked = True
        For i As Integer = 0 To 17
            TPar(i).Text = If(i = OhnePar, "", CStr(Pars(i)))
            ' Index: 1. Neun ungerade, 2. Neun gerade
            TVor1(i).Text = CStr(If(i < 9, 2 * i + 1, 2 * (i - 9) + 2))
        Next
        ' Lengths belong to the tee selected before they are typed: tee 3 gets 300 to 317, stored
        ' as Distanz_30 … Distanz_317; tee 4 gets 250 to 267, so Distanz_417 is 267.
        Klick(Tee(3))
        For i As Integer = 0 To 17
            Laenge(i).Text = CStr(300 + i)
        Next
        ' The course rating is entered as whole part and tenths, so "71" and "4" give 71.4.
        Platz.TCR_Z.Text = "71" : Platz.TCR_E.Text = "4" : Platz.TSlope.Text = "130"
        Klick(Tee(4))
        For i As Integer = 0 To 17
            Laenge(i).Text = CStr(250 + i)
        Next
        Platz.TCR_Z.Text = "69" : Platz.TCR_E.Text = "8" : Platz.TSlope.Text = "125"
        ' OptionG1 switches the rating fields to the ladies' values of the selected tee, stored as
        ' CR_f0_4 = 74.1.
        Klick(Platz.OptionG1)
        Platz.TCR_Z.Text = "74" : Platz.TCR_E.Text = "1" : Platz.TSlope.Text = "128"
        ' TSlope gets focus so that Klick's Focus on Command2 takes it away, as when a user leaves
        ' the field before pressing OK.
        Platz.TSlope.Focus()
        Klick(Platz.Command2)
    End Sub

    Private Function Wert(ByVal Spalte As String, Optional ByVal Tabelle As String = "PlatzDat", Optional ByVal Name As String = "Am See") As Object
        ' PlatzDat is looked up by Name and the other tables by Platzname; Assert.Single requires
        ' exactly one matching row.
        Dim W = Werte("SELECT * FROM " & Tabelle & " WHERE " & If(Tabelle = "PlatzDat", "Name", "Platzname") & " = '" & Name & "'", Spalte)
        Assert.Single(W)
        Return W(0)
    End Function

    <Fact>
    Public Sub Neuer_Platz_mit_zwei_Abschlaegen_wird_gespeichert_und_gleich_wieder_angezeigt()
        BedienePlätze(Sub() GibPlatzEin("Am See"))
        ' Antwort is Yes here, so the question is answered with yes and the course is stored.
        Assert.Equal(1, Meldungen.Count) ' nur die Rückfrage "aufnehmen?"
        Assert.Equal(72, CInt(Wert("PPar")))
        Assert.Equal(2, CInt(Wert("Bahnen")))
        Assert.Equal(4, CInt(Wert("Par_0")))
        Assert.Equal(Pars(17), CInt(Wert("Par_17")))
        Assert.Equal(18, CInt(Wert("Vor1_17")))
        Assert.Equal(18, CInt(Wert("Nr_17")))
        Assert.Equal(71.4, CDbl(Wert("CR_m0_3")), 3)
        Assert.Equal(130, CInt(Wert("Slope_m0_3")))
        Assert.Equal(69.8, CDbl(Wert("CR_m0_4")), 3)
        Assert.Equal(125, CInt(Wert("Slope_m0_4")))
        Assert.Equal(74.1, CDbl(Wert("CR_f0_4")), 3)
        Assert.Equal(128, CInt(Wert("Slope_f0_4")))
        ' Tee 2 was never selected, and its slope is stored as -1000.
        Assert.Equal(-1000, CInt(Wert("Slope_m0_2")))
        Assert.Equal(300, CInt(Wert("Distanz_30", "Distanzen")))
        Assert.Equal(317, CInt(Wert("Distanz_317", "Distanzen")))
        Assert.Equal(267, CInt(Wert("Distanz_417", "Distanzen")))
        ' Tee 2 received no lengths, so its distances are 0.
        Assert.Equal(0, CInt(Wert("Distanz_20", "Distanzen")))

        ' Anzeigen: der Platz kommt mit denselben Werten zurück, der erste Abschlag mit Längen vorn.
        Dim Angezeigt As New List(Of String)
        ' BedieneDialog is set up before Mnu_Anzeigen so that its timer is already running when
        ' FAllePlätze opens modally; the fields are read after that dialog has closed.
        BedienePlätze(Sub()
                          BedieneDialog(Function() ValteVio.My.MyProject.Forms.FAllePlätze,
                                        Sub(D) CType(D, FAllePlätze).Command1.PerformClick())
                          Platz.Mnu_Anzeigen.PerformClick()
                          Dim TPar = Reihe(Of TextBox)("TPar"), TVor1 = Reihe(Of TextBox)("TVor1"), Laenge = Reihe(Of TextBox)("Laenge")
                          Angezeigt.Add(Platz.Combo3.Text)
                          Angezeigt.Add(TPar(0).Text & "," & TPar(17).Text & "," & TVor1(17).Text & "," & Laenge(0).Text & "," & Laenge(17).Text)
                          Angezeigt.Add(Platz.TCR_Z.Text & "," & Platz.TCR_E.Text & "," & Platz.TSlope.Text)
                          Angezeigt.Add(CStr(Platz.Option18.Checked And Platz.CheckLänge.Checked))
                      End Sub)
        ' The form shows tee 3's ratings, 71/4/130, which is the first tee with lengths.
        Assert.Equal({"Am See", "4,4,18,300,317", "71,4,130", "True"}, Angezeigt.ToArray())
    End Sub

    <Fact>
    Public Sub Geaenderter_Platz_ersetzt_den_alten()
        BedienePlätze(Sub() GibPlatzEin("Am See"))
        BedienePlätze(Sub()
                          BedieneDialog(Function() ValteVio.My.MyProject.Forms.FAllePlätze,
                                        Sub(D) CType(D, FAllePlätze).Command1.PerformClick())
                          ' After choosing with FAllePlätze, the course is renamed and hole 1 is
                          ' given par 5 and length 410 on the tee shown (tee 3).
                          Platz.Mnu_Ändern.PerformClick()
                          Platz.Combo3.Text = "Am Berg"
                          Reihe(Of TextBox)("TPar")(0).Text = "5"
                          Reihe(Of TextBox)("Laenge")(0).Text = "410"
                          Klick(Platz.Command2)
                      End Sub)
        ' Saving under a new name removes the old name from both PlatzDat and Distanzen.
        Assert.Empty(Werte("SELECT Name FROM PlatzDat WHERE Name = 'Am See'", "Name"))
        Assert.Empty(Werte("SELECT Platzname FROM Distanzen WHERE Platzname = 'Am See'", "Platzname"))
        ' 72 - 4 + 5 = 73, from the new par on hole 1.
        Assert.Equal(73, CInt(Wert("PPar", , "Am Berg")))
        Assert.Equal(5, CInt(Wert("Par_0", , "Am Berg")))
        Assert.Equal(71.4, CDbl(Wert("CR_m0_3", , "Am Berg")), 3)
        Assert.Equal(74.1, CDbl(Wert("CR_f0_4", , "Am Berg")), 3)
        ' Only tee 3's first length changed; tee 4 keeps 267 at hole 18.
        Assert.Equal(410, CInt(Wert("Distanz_30", "Distanzen", "Am Berg")))
        Assert.Equal(267, CInt(Wert("Distanz_417", "Distanzen", "Am Berg")))
    End Sub

    <Fact>
    Public Sub Neun_Loch_Platz_aus_der_zweiten_Neun_eines_18_Loch_Platzes()
        BedienePlätze(Sub() GibPlatzEin("Am See"))
        Dim Namensfeld As New List(Of Boolean)
        BedienePlätze(Sub()
                          ' Clicking Option9 opens FPlatz9Loch; the name box is disabled until
                          ' Option18 is checked, RB2 takes the second nine, and Command2 then
                          ' stores the new course.
                          BedieneDialog(Function() ValteVio.My.MyProject.Forms.FPlatz9Loch,
                                        Sub(D)
                                            Dim P = CType(D, FPlatz9Loch)
                                            Namensfeld.Add(P.TextBox1.Enabled)
                                            P.Option18.Checked = True
                                            Namensfeld.Add(P.TextBox1.Enabled)
                                            P.RB2.Checked = True
                                            P.TextBox1.Text = "Am See 10-18"
                                            P.Command1.PerformClick()
                                        End Sub)
                          Klick(Platz.Option9)
                          Klick(Platz.Command2)
                      End Sub)
        Assert.Equal({False, True}, Namensfeld.ToArray())  ' den Namen nimmt nur "aus einem 18/27-Loch-Platz übernehmen"
        Dim N = "Am See 10-18"
        Assert.Equal(1, CInt(Wert("Bahnen", , N)))
        Assert.Equal(1, CInt(Wert("BahnenName", , N)))
        ' Holes 10 to 18 become holes 1 to 9, so Nr runs from 10 to 18 and PPar is 36; Par_9 is 0
        ' because only nine holes exist.
        Assert.Equal(Pars.Skip(9).Sum(), CInt(Wert("PPar", , N)))
        Assert.Equal(10, CInt(Wert("Nr_0", , N)))
        Assert.Equal(18, CInt(Wert("Nr_8", , N)))
        Assert.Equal(Pars(9), CInt(Wert("Par_0", , N)))
        Assert.Equal(0, CInt(Wert("Par_9", , N)))
        ' Index der 2. Neun (2, 4 … 18) wird ungerade: 1, 3 … 17
        Assert.Equal(1, CInt(Wert("Vor1_0", , N)))
        Assert.Equal(17, CInt(Wert("Vor1_8", , N)))
        ' Hole 10's tee-3 length was 300 + 9 = 309; hole 18 on tee 4 was 250 + 17 = 267.
        Assert.Equal(309, CInt(Wert("Distanz_30", "Distanzen", N)))
        Assert.Equal(267, CInt(Wert("Distanz_48", "Distanzen", N)))
        ' The 18-hole course it came from is still there.
        Assert.Equal(1, Werte("SELECT Name FROM PlatzDat WHERE Name = 'Am See'", "Name").Count)
    End Sub

    <Fact>
    Public Sub Geloeschter_Platz_verschwindet_aus_PlatzDat_und_Distanzen()
        BedienePlätze(Sub()
                          ' Both courses are entered while the same fplatzNeu stays open.
                          GibPlatzEin("Am See")
                          GibPlatzEin("Am Berg")
                      End Sub)
        BedienePlätze(Sub()
                          BedieneDialog(Function() ValteVio.My.MyProject.Forms.FTeilnehmerLösch,
                                        Sub(D)
                                            Dim L = CType(D, FTeilnehmerLösch)
                                            ' IndexOf finds "Am See" in List2; that entry alone is
                                            ' selected before Command1.
                                            L.List2.SetSelected(L.List2.Items.IndexOf("Am See"), True)
                                            L.Command1.PerformClick()
                                        End Sub)
                          Platz.Mnu_Löschen.PerformClick()
                      End Sub)
        Assert.Equal({"Am Berg"}, Werte("SELECT Name FROM PlatzDat", "Name").ToArray())
        Assert.Equal({"Am Berg"}, Werte("SELECT Platzname FROM Distanzen", "Platzname").ToArray())
    End Sub

    <Fact>
    Public Sub Doppelter_Name_und_fehlendes_Par_werden_abgewiesen()
        BedienePlätze(Sub() GibPlatzEin("Am See"))
        ' Error messages are answered with OK; Finally restores Yes even if an assert fails,
        ' because Antwort is shared by all tests.
        Antwort = DialogResult.OK
        Try
            BedienePlätze(Sub() GibPlatzEin("Am See"))
            ' A second "Am See" produces exactly the message res(279).
            Assert.Equal({res(279)}, Meldungen.ToArray())
            BedienePlätze(Sub() GibPlatzEin("Am Berg", 4))
            ' Hole 5's empty par produces res(280) followed by " 5!".
            Assert.Equal({res(280) & " 5!"}, Meldungen.ToArray())
        Finally
            Antwort = DialogResult.Yes
        End Try
        ' Neither rejected entry was stored, so only the first course remains, with one Distanzen
        ' row.
        Assert.Equal({"Am See"}, Werte("SELECT Name FROM PlatzDat", "Name").ToArray())
        Assert.Single(Werte("SELECT Platzname FROM Distanzen", "Platzname"))
    End Sub
End Class
