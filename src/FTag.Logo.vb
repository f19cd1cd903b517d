' Manages the logo and several scoring options of the tournament settings form. The logo handlers
' call LogoDatei with code 1 to ask whether a logo is already stored, with code 2 to store a
' chosen image file, and with code 3 to get the stored path back. After each call they keep
' CheckLogo, BLogo, Button1, Button2 and the TurnierDat.Logo flag for tournament Val(File) in
' step. Most option handlers only set DatenChange, and only while Comb is False. Combo2 and the
' random-access helpers read and write records in Datum.dat, "Datum." & File and PlatzOrd.dat,
' which are opened by relative name after ChDir(TempO).
Partial Friend Class FTag
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the box becomes checked. Unchecking does nothing here, and the logo rows are
    ''' removed by Button2. Assigning Unchecked inside this handler re-raises the event, and that
    ''' call falls through harmlessly. Assigning Checked while the box is already checked raises no
    ''' event.
    ''' </summary>
    Private Sub CheckLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLogo.CheckedChanged
        Dim lp As Long, zef As System.Drawing.Image
        Dim db As Dateienmanager = New Dateienmanager
        Dim logopfad As String
        If CheckLogo.CheckState = CheckState.Checked Then
            Dim _Ok As Boolean
            Dim txt As String = ""
            ' If a logo is already stored, the buttons are enabled and no file dialog is shown.
            _Ok = LogoDatei(1, txt)
            If _Ok Then
                BLogo.Enabled = True
                Button1.Enabled = True
                Button2.Enabled = True
            Else
                Dim LogoIn As String = ""
                ' Reuses the OpenFileDialog1 that belongs to the FStart form, so the filter and
                ' title set here replace whatever an earlier caller left in it.
                With My.Forms.FStart.OpenFileDialog1
                    .Filter = "Bilddateien(*.JPG;*.PNG)|*.JPG;*.PNG"
                    .Title = res("135")
                    _Ok = (.ShowDialog = Windows.Forms.DialogResult.OK)
                    If _Ok Then
                        LogoIn = .FileName
                        .Dispose()
                        ' Rejects files larger than 100000 bytes. For example, a 120000-byte PNG
                        ' shows a message, unchecks the box and clears LogoIn, so the copy step
                        ' below is skipped.
                        If FileLen(LogoIn) > 100000 Then
                            lp = MsgBox(res("136"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                            CheckLogo.CheckState = CheckState.Unchecked
                            LogoIn = ""
                        End If
                    Else
                        ' Cancelling the dialog leaves no logo, so the box is unchecked again.
                        CheckLogo.CheckState = CheckState.Unchecked
                    End If
                End With
                ' Makes TempO the current directory, which the relative file names used by
                ' LogoDatei and the helpers in this form resolve against.
                Refresh() : ChDir(TempO)
                If LogoIn <> "" Then ' Kopieren
                    Refresh() : ChDir(TempO)
                    ' Code 2 stores the chosen file. On False, every logo control is reset and the
                    ' tournament's Logo flag is cleared, so the database never claims a logo that
                    ' failed to store.
                    If LogoDatei(2, LogoIn) = False Then
                        CheckLogo.CheckState = CheckState.Unchecked
                        BLogo.Enabled = False
                        lp = MsgBox(res("137"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                        CheckLogo.CheckState = CheckState.Unchecked
                        BLogo.Enabled = False
                        Button1.Enabled = False
                        Button2.Enabled = False
                        ' Val(File) turns the file-number text into the numeric FileNR key. For
                        ' example, "12" becomes 12.
                        command.CommandText = "UPDATE TurnierDat set Logo = false WHERE FileNR = " & Val(File) & ""
                        command.ExecuteNonQuery()
                    Else
                        Try
                            ' Code 3 writes the stored path into logopfad. Image.FromFile then
                            ' test-loads it, so an unreadable or non-image file jumps to the Catch
                            ' block. The image is disposed at once because Image.FromFile keeps
                            ' the file locked until then.
                            LogoDatei(3, logopfad)
                            zef = Image.FromFile(logopfad)
                            zef.Dispose()
                            CheckLogo.CheckState = CheckState.Checked
                            BLogo.Enabled = True
                            Button1.Enabled = True
                            Button2.Enabled = True
                            command.CommandText = "UPDATE TurnierDat set Logo = true WHERE FileNR = " & Val(File) & ""
                            command.ExecuteNonQuery()
                        Catch ex As Exception
                            lp = MsgBox(res("138"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                            ' When the stored file cannot be loaded as an image, its Logo row is
                            ' deleted and the flag is cleared, so no broken logo stays attached to
                            ' the tournament.
                            command.CommandText = "DELETE * FROM Logo WHERE FileNr = " & Val(File) & ""
                            command.ExecuteNonQuery()
                            command.CommandText = "UPDATE TurnierDat set Logo = false WHERE FileNR = " & Val(File) & ""
                            command.ExecuteNonQuery()
                            CheckLogo.CheckState = CheckState.Unchecked
                            BLogo.Enabled = False
                            Button1.Enabled = False
                            Button2.Enabled = False
                        End Try
                    End If
                End If
            End If
        End If
        db = Nothing
    End Sub


    ''' <summary>
    ''' Replaces an existing logo using the same store, test-load and flag sequence as the check
    ''' box. Here the limit is 102400 bytes and .JPEG is also accepted. Cancelling or an oversized
    ''' file leaves LogoIn empty, so the current logo and flags stay untouched.
    ''' </summary>
    Private Sub BLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLogo.Click
        Dim lp As Long, zef As System.Drawing.Image
        Dim logopfad As String
        Dim db As Dateienmanager = New Dateienmanager

        Dim _Ok As Boolean
        Dim LogoIn As String = ""
        With My.Forms.FStart.OpenFileDialog1
            .Filter = "Bilddateien(*.JPG;*.JPEG;*.PNG)|*.JPG;*.JPEG;*.PNG"
            .Title = "Anderes Logo auswählen"
            .Multiselect = False
            _Ok = (.ShowDialog = Windows.Forms.DialogResult.OK)
            If _Ok Then
                LogoIn = .FileName
                .Dispose()
                ' 102400 is 100 × 1024. A 102401-byte file is rejected and a 102400-byte file is
                ' accepted.
                If FileLen(LogoIn) > 102400 Then
                    lp = MsgBox(res("136"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                    LogoIn = ""
                End If
            End If
        End With
        Refresh() : ChDir(TempO)
        If LogoIn <> "" Then ' Kopieren
            Refresh() : ChDir(TempO)
            If LogoDatei(2, LogoIn) = False Then
                CheckLogo.CheckState = CheckState.Unchecked
                BLogo.Enabled = False
                lp = MsgBox(res("137"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                CheckLogo.CheckState = CheckState.Unchecked
                BLogo.Enabled = False
                Button1.Enabled = False
                Button2.Enabled = False
                command.CommandText = "UPDATE TurnierDat set Logo = false WHERE FileNR = " & Val(File) & ""
                command.ExecuteNonQuery()
            Else
                Try
                    LogoDatei(3, logopfad)
                    zef = Image.FromFile(logopfad)
                    zef.Dispose()
                    CheckLogo.CheckState = CheckState.Checked
                    BLogo.Enabled = True
                    Button1.Enabled = True
                    Button2.Enabled = True
                    command.CommandText = "UPDATE TurnierDat set Logo = true WHERE FileNR = " & Val(File) & ""
                    command.ExecuteNonQuery()
                Catch ex As Exception
                    lp = MsgBox(res("138"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                    command.CommandText = "DELETE * FROM Logo WHERE FileNr = " & Val(File) & ""
                    command.ExecuteNonQuery()
                    command.CommandText = "UPDATE TurnierDat set Logo = false WHERE FileNR = " & Val(File) & ""
                    command.ExecuteNonQuery()
                    CheckLogo.CheckState = CheckState.Unchecked
                    BLogo.Enabled = False
                    Button1.Enabled = False
                    Button2.Enabled = False
                End Try
            End If
        End If
        db = Nothing
    End Sub

    ''' <summary>
    ''' Removes every Logo row for this tournament and disables the logo buttons. Unchecking
    ''' CheckLogo re-raises its handler, which does nothing in the unchecked state.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        command.CommandText = "DELETE * FROM Logo WHERE FileNr = " & Val(File) & ""
        command.ExecuteNonQuery()
        CheckLogo.CheckState = CheckState.Unchecked
        Button1.Enabled = False
        Button2.Enabled = False
        BLogo.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the stored logo in whatever program the shell associates with its file type, but only
    ''' when code 3 reports that a logo exists. Any launch failure shows a fixed message instead of
    ''' propagating.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ok As Boolean, LName As String
        ok = LogoDatei(3, LName)


        If ok = True Then
            Try
                System.Diagnostics.Process.Start(LogoName)
            Catch eab As Exception
                MessageBox.Show("Die Bilddatei kann nicht geöffnet werden.")
            End Try

        End If
    End Sub

    Private Sub CheckCSA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckCSA.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            ' Comb is True while the form fills its controls, so programmatic changes during
            ' loading are not counted as user edits.
            DatenChange = True
        End If
    End Sub

    Private Sub CheckCRAusgleich_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckCRAusgleich.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If

        ' Turning compensation on enables the three method options and selects OptCR_Automatic as
        ' the default. Turning it off clears that choice. Setting Checked raises
        ' OptCR_Automatic_CheckedChanged, which also marks a change when Comb is False.
        If CheckCRAusgleich.Checked Then
            OptBruttounterschied.Enabled = True
            With OptCR_Automatic : .Enabled = True : .Checked = True : End With
            OptCRDifferenz.Enabled = True
        Else
            OptBruttounterschied.Enabled = False
            With OptCR_Automatic : .Enabled = False : .Checked = False : End With
            OptCRDifferenz.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes each PlatzOrd.dat record's CrDelta as the difference of its CR from the value
    ''' Sortiere_SingleM puts first, in tenths. Example: sorted CR values 70.2 and 71.5 give
    ''' CShort((71.5 - 70.2) * 10) = 13 for the second record. The first record gets 0 because cr(1)
    ''' is never assigned. CShort rounds, so a Single result like 12.9999 still becomes 13.
    ''' </summary>
    Private Sub BerechnecrDelta()
        Dim MaxPl As Integer
        If Exists("PlatzOrd.dat") = False Then
            Exit Sub
        End If
        Dim OrdResultFNr As Integer, Res As PlatzZuordnungsTyp, Result() As Single, Rang() As Short, cr() As Short
        OrdResultFNr = FreeFile()
        FileOpen(OrdResultFNr, "PlatzOrd.dat", OpenMode.Random, , , Len(Res))
        ' Record count equals the file length divided by the record length. Records are one-based,
        ' so index 0 of each array stays unused.
        MaxPl = CInt(LOF(OrdResultFNr) / Len(Res))
        ReDim Rang(MaxPl), Result(MaxPl), cr(MaxPl)
        ' With zero or one record there is nothing to compare, and the file is closed unchanged.
        If MaxPl > 1 Then
            For n As Short = 1 To MaxPl
                FileGet(OrdResultFNr, Res, n)
                Rang(n) = n
                Result(n) = Res.CR
            Next
            ' Rang is permuted together with Result, so after sorting Rang(n) still holds the
            ' original record number of the nth value.
            Call Sortiere_SingleM(1, MaxPl, Result, Rang, 1)
            For n As Short = 2 To MaxPl
                cr(n) = CShort((Result(n) - Result(1)) * 10)
            Next
            For n As Short = 1 To MaxPl
                ' Each record is read and rewritten at its original position Rang(n), so only
                ' CrDelta changes and the file order is kept.
                FileGet(OrdResultFNr, Res, Rang(n))
                Res.CrDelta = cr(n)
                FilePut(OrdResultFNr, Res, Rang(n))
            Next

        End If
        FileClose(OrdResultFNr)
    End Sub

    Private Sub OptCR_Automatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCR_Automatic.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If
    End Sub

    Private Sub OptBruttounterschied_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptBruttounterschied.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If
    End Sub

    Private Sub OptCRDifferenz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCRDifferenz.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If
    End Sub

    Private Function ZahlklassenMannschaft() As Boolean
        ' A team tournament has one class only (FKlasse offers only class A), so no class limit
        ' may be set in Datum.dat.
        Dim DateiNr As Integer, D As DatumTyp, i As Short
        ' Returns True when Datum.dat does not exist. It returns False as soon as any of the 24
        ' entries (indices 0 to 5 of the four class-handicap arrays) is above zero.
        ZahlklassenMannschaft = True
        If Not Exists("Datum.dat") Then Exit Function
        DateiNr = FreeFile()
        FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(D))
        FileGet(DateiNr, D, 1)
        FileClose(DateiNr)
        For i = 0 To 5
            If D.KlHandi_m(i) > 0 Or D.KlHandi_f(i) > 0 Or D.KlHandiE_m(i) > 0 Or D.KlHandiE_f(i) > 0 Then ZahlklassenMannschaft = False
        Next i
    End Function

    ''' <summary>
    ''' Counts the records in "Datum." &amp; File whose Datum is not "00.00.00", and returns 0 when
    ''' that file is missing. Example: four records with one "00.00.00" date give 3.
    ''' </summary>
    Private Function Rundenzahl() As Short
        Dim Datedatei As Integer, Tag2 As DatumTyp
        Dim SpeicherTag As Short
        Datedatei = FreeFile()
        If Exists("Datum." & File) = True Then
            FileOpen(Datedatei, "Datum." & File, OpenMode.Random, , , Len(Tag2))

            For SpeicherTag = 1 To LOF(Datedatei) / Len(Tag2)
                FileGet(Datedatei, Tag2, SpeicherTag)
                If Tag2.Datum <> "00.00.00" Then
                    Rundenzahl += 1
                End If
            Next SpeicherTag
            FileClose(Datedatei)
        End If
    End Function


    Private Sub TextBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Enter
        With TextBox1

            ' Selecting only the first character lets the first typed digit overwrite it. The text
            ' on entry is kept in Tag.
            .SelectionStart = 0 : .SelectionLength = 1 : .Tag = .Text
        End With
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Lets through only backspace (8) and the digits 0 to 9 (48 to 57). Any other key is
        ' marked Handled so the box never receives it.
        Dim KeyAscii As Short = CShort(Asc(EventArgs.KeyChar))
        Select Case KeyAscii
            Case 8, 48 To 57 ' Rücktaste und Ziffern erlaubt
            Case Else
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then EventArgs.Handled = True
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If
    End Sub


    Private Sub TextBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Enter
        With TextBox2
            ' Same entry behaviour as TextBox1: the first character is selected and the text on
            ' entry is saved in Tag.
            .SelectionStart = 0 : .SelectionLength = 1 : .Tag = .Text
        End With
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Same key filter as TextBox1: only backspace and digits pass.
        Dim KeyAscii As Short = CShort(Asc(EventArgs.KeyChar))
        Select Case KeyAscii
            Case 8, 48 To 57 ' Rücktaste und Ziffern erlaubt
            Case Else
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then EventArgs.Handled = True
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If
    End Sub


    Private Sub CB_Lochwettspiell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Lochwettspiel.CheckedChanged
        ' Beim Laden einst. Datenändderung löschen
        If Comb = False Then
            DatenChange = True
        End If

        If CB_Lochwettspiel.CheckState = CheckState.Checked Then
            ' Both text boxes are enabled here unless Brutto is chosen. The radio
            ' button handlers switch them only when their own state changes.
            With TextBox1 : .Enabled = Not RB_Lwsp_Brutto.Checked : .Focus() : End With
            TextBox2.Enabled = Not RB_Lwsp_Brutto.Checked
            RB_Lwsp_Brutto.Enabled = True
            RB_Lwsp_Netto.Enabled = True
            B_Lwsp_Wertung.Enabled = True
        Else
            ' Unchecking disables every match-play control regardless of which radio button is
            ' selected.
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            RB_Lwsp_Brutto.Enabled = False
            RB_Lwsp_Netto.Enabled = False
            B_Lwsp_Wertung.Enabled = False
        End If
    End Sub

    Private Sub RB_Lwsp_Brutto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Lwsp_Brutto.CheckedChanged
        ' Brutto and Netto mirror each other, so when the selection switches, both handlers fire
        ' and leave the text boxes in the same final state. The boxes are enabled only for Netto.
        If RB_Lwsp_Brutto.Checked Then
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        Else
            TextBox1.Enabled = True
            TextBox2.Enabled = True
        End If
    End Sub

    Private Sub RB_Lwsp_Netto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Lwsp_Netto.CheckedChanged
        If RB_Lwsp_Netto.Checked Then
            TextBox1.Enabled = True
            TextBox2.Enabled = True
        Else
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        End If
    End Sub


    Private Sub B_Lwsp_Wertung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Lwsp_Wertung.Click
        ' Shown modally, so this form waits until FLochwertung closes.
        FLochwertung.ShowDialog()
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Dim DateiNr As Integer, Antwort As Long
        Dim Gr As Font = New Font("MS Sans Serif", 8.25!)
        Dim Fett As Font = New Font("MS Sans Serif", 8.25!, FontStyle.Bold)
        Dim i As Short, HandiT As Short
        ' Outside loading, any type change zeroes all class handicap limits in record 1 of
        ' Datum.dat and marks the data as changed.
        If Comb = False Then
            DateiNr = FreeFile()
            FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Tage))
            FileGet(DateiNr, Tage, 1)
            For i = 0 To 5
                Tage.KlHandi_m(i) = 0
                Tage.KlHandi_f(i) = 0
                Tage.KlHandiE_m(i) = 0
                Tage.KlHandiE_f(i) = 0
            Next
            FilePut(DateiNr, Tage, 1)
            FileClose(DateiNr)
            DatenChange = True
        End If
        ' Every dependent control is disabled first, then the Select Case blocks below re-enable
        ' only those valid for the selected index.
        For i = 0 To 2
            Option3(i).Enabled = False
        Next
        For i = 0 To 3
            Option4(i).Enabled = False
        Next
        Check1.Enabled = False
        Check4.Enabled = False
        With Frame1 : .Enabled = False : .Font = Gr : End With
        With GB_Teilnehmer : .Enabled = False : .Font = Gr : End With
        With Frame7 : .Enabled = False : .Font = Gr : End With
        With Frame11 : .Enabled = True : .Font = Gr : End With
        Combo3.Enabled = False
        Text3(0).Enabled = False
        Text3(1).Enabled = False
        Label14.Text = Combo2.Text
        ' Index 0 enables only Command6. Indices 1, 2, 6 and 8 enable both commands. Every other
        ' index enables only Command7.
        Select Case Combo2.SelectedIndex
            Case 0
                Command6.Enabled = True
                Command7.Enabled = False
            Case 1, 2, 6, 8
                Command6.Enabled = True
                Command7.Enabled = True
            Case Else
                Command6.Enabled = False
                Command7.Enabled = True
        End Select
        Select Case Combo2.SelectedIndex
            Case 6
                For i = 0 To 2
                    Option3(i).Enabled = True : If Option3(i).Checked Then HandiT = i
                    Option4(i).Enabled = True
                Next i
                ' Option4(1) to Option4(3) are enabled up to the index of the checked Option3.
                ' Example: with Option3(1) checked, HandiT is 1, so Option4(1) and Option4(2) are
                ' enabled and Option4(3) stays off. HandiT stays 0 when no Option3 is checked.
                For i = 0 To 2
                    Option4(i + 1).Enabled = IIf(i <= HandiT, True, False)
                Next
                Check1.Enabled = True
                With GB_Teilnehmer : .Enabled = True : .Font = Gr : End With
                With Frame7 : .Enabled = True : .Font = Gr : End With
            Case 7
                For i = 0 To 2
                    Option3(i).Enabled = True
                    Option4(i).Enabled = False
                Next i
                With Frame1 : .Enabled = True : .Font = Gr : End With
                With GB_Teilnehmer : .Enabled = True : .Font = Gr : End With
                With Frame11 : .Enabled = False : .Font = Gr : End With
                Combo3.Enabled = True
                Text3(0).Enabled = True
                Text3(1).Enabled = True
                Check4.Enabled = True
                OptionBruch.Enabled = True
                OptionDezimal.Enabled = True
        End Select
        ' Option5 follows Command6. Option6 is only switched on here, never off.
        If Command6.Enabled = True Then
            Option5.Enabled = True : Option6.Enabled = True
        Else : Option5.Enabled = False
        End If
        ' Unless Erst is set, an existing Datum.dat gets its class limits zeroed again after the
        ' user is told with a message.
        If Not Erst Then ' Liste temporärer Handicap löschen
            If Exists("Datum.dat") = True Then
                Antwort = MsgBox(res("139") & Chr(13) & res("140"), CInt(MsgBoxStyle.OkOnly + MsgBoxStyle.Information), res("115"))
                DateiNr = FreeFile()
                FileOpen(DateiNr, "Datum.dat", OpenMode.Random, , , Len(Tage))
                FileGet(DateiNr, Tage, 1)
                For i = 0 To 5
                    Tage.KlHandi_m(i) = 0
                    Tage.KlHandi_f(i) = 0
                    Tage.KlHandiE_f(i) = 0
                    Tage.KlHandiE_m(i) = 0
                Next
                FilePut(DateiNr, Tage, 1)
                FileClose(DateiNr)
            End If
        End If
        ' Verhindern, daß Mannschaft 1 geändert wird
        If Exists("TeamFile.dat") Or Exists("Startlst.dat") Then
            ' Once a team or start list file exists, Combo2 itself is locked so the tournament
            ' type cannot change, while Combo3 stays usable.
            With Combo2 : .Enabled = False : End With
            With Combo3 : .Enabled = True : End With
            Text3(0).Enabled = False : Text3(1).Enabled = False
            Check4.Enabled = False
            Text5(0).Enabled = False : Text5(1).Enabled = False
            Option3(0).Enabled = False : Option3(1).Enabled = False : Option3(2).Enabled = False
            OptionBruch.Enabled = False : OptionDezimal.Enabled = False
        End If
        ' Tage holds record 1 of Datum.dat if one of the reads above ran, otherwise whatever was
        ' last stored in it. Type 7 re-enables the fraction and decimal options and the Frame1
        ' inputs that the lock above disabled, but leaves Text5 and Option3 off.
        If Tage.Turnierart = 7 Then
            With Frame1 : .Enabled = True : End With
            OptionBruch.Enabled = True : OptionDezimal.Enabled = True
            Combo3.Enabled = True : Text3(0).Enabled = True : Text3(1).Enabled = True
            Check4.Enabled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The form is moved below the bottom of the primary screen while FEinstellungen is open,
        ' and is then put back at its saved Top.
        Dim Top As Short = Me.Top
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height + 100

        With FEinstellungen
            .ShowDialog()
            ' Only a dialog that sets Tag to "OK" on closing counts as a change.
            If .Tag = "OK" Then
                DatenChange = True
            End If
            ' Disposing the default instance means the next use of FEinstellungen creates a fresh
            ' form.
            .Dispose()
        End With
        Me.Top = Top
        HelpContextID = 1010
    End Sub

    Private Sub RBStechen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBStechenOhne.CheckedChanged
        ' Reacts only to the button that becomes checked, so switching between the two tie-break
        ' options marks one change rather than two.
        If sender.Checked = True Then
            ' Beim Laden einst. Datenändderung löschen
            If Comb = False Then
                DatenChange = True
            End If
        End If
    End Sub

    Private Sub RBStechenSchwer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBStechenSchwer.CheckedChanged
        If sender.Checked = True Then
            ' Beim Laden einst. Datenändderung löschen
            If Comb = False Then
                DatenChange = True
            End If
        End If
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub CheckResults_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckResults.CheckedChanged
        ' Checking forces the no-tie-break option and Option6 and disables the alternatives. Those
        ' assignments raise their own handlers, which can set DatenChange. Unchecking re-enables
        ' the options but does not restore the earlier selection.
        If Me.CheckResults.CheckState = CheckState.Checked Then
            Me.RBStechenSchwer.Enabled = False
            Me.Option1.Enabled = False
            Me.Option2.Enabled = False
            Me.RBStechenOhne.Checked = True
            Me.Option6.Checked = True
            Me.Option5.Enabled = False
        Else
            Me.RBStechenSchwer.Enabled = True
            Me.Option1.Enabled = True
            Me.Option2.Enabled = True
            Me.Option6.Enabled = True
            Me.Option5.Enabled = True
        End If
    End Sub
End Class
