' Checks a course entry form and, if it passes, saves it. The form holds the course name, hole
' numbers, par and one or two index columns for up to 27 holes. Command2_Click_1 checks the name
' against Platzdat through the shared command and reader. It then checks every hole field and
' applies the index rules for the layout chosen by ZIndex. IndexVersionA picks which rule set
' applies to 27-hole layouts. The checked values are copied into a PlatzTyp record and passed to
' Speicher_Platz, and the form is then closed or reset depending on MODULE1.MFlag.
Imports System.Data.OleDb
Partial Class fplatzNeu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled elsewhere while editing. Re-enabled together with Option27 and Combo4 after a
    ''' successful save.
    ''' </summary>
    Public WithEvents Option18 As System.Windows.Forms.RadioButton
    Public WithEvents Option27 As System.Windows.Forms.RadioButton

#Region "Variablen"
    ''' <summary>
    ''' Declared as Object, so calls on it such as Focus are late-bound.
    ''' </summary>
    Dim Combo As Object
    Dim Lochlänge(,) As Short
    'Arrays für bis zu 3 Abschläge
    Dim PlatznameAlt As String
    'Radiobuttons für 3 Abschläge
    Dim RB_Tee(6) As System.Windows.Forms.RadioButton
    'Textboxen für Abstände
    'Textboxen für Loch-Nummer, Par und Vorgaben
#End Region

    
#Region "Command2_Click_1"
    ''' <summary>
    ''' Runs in this order: name checks, per-hole field checks, layout-specific index rules,
    ''' building the record, then confirming and saving. Every failed check shows a message (or just
    ''' moves focus) and leaves with Exit Sub, so nothing is saved until all checks pass.
    ''' </summary>
    Private Sub Command2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.Click

        Dim zaehler As Short, Antwort As Long, Text As String, Kopfzeile As String
        Dim Tee As Short, SlopeOK As Boolean, Slope As String, PSI As Single
        Dim Value As Boolean, Gerade As Boolean
        Dim Platz As PlatzTyp
        Dim z As Short, i As Short
        Dim Par As Short

        'Prüfen, ob Pflichtfelder ausgefüllt sind
        If Trim(Combo3.Text) = "" Then
            Kopfzeile = res(277)
            ' Text is a String but carries the MsgBox style number here. 64 shows the information
            ' icon; 36 (4 + 32) used later means Yes/No buttons with a question icon.
            Text = 64
            Antwort = MsgBox(Kopfzeile, Text, res(115))
            Combo.Focus()
            Exit Sub
        End If

        ' InStr returns the 1-based position or 0, so any double quote in the course name rejects
        ' it.
        i = InStr(Combo3.Text, Chr(34))
        If i Then
            Kopfzeile = res(278)
            Text = 36
            Antwort = MsgBox(Kopfzeile, Text, "Master of Tournament")
            Combo3.Focus()
            Exit Sub
        End If

        ' Action 0 adds a new course and Action 1 changes an existing one. Both look the trimmed
        ' name up in Platzdat first.
        Select Case Action
            'Platz neu aufnehmen
            Case 0
                command.CommandText = "SELECT Name FROM Platzdat WHERE Name = ?"
                ' Parameters are cleared before and after the query so no old value is bound into
                ' the next use of the shared command.
                command.Parameters.Clear()
                command.Parameters.AddWithValue("Name", Trim(Combo3.Text))
                dataReader = command.ExecuteReader
                command.Parameters.Clear()

                If dataReader.HasRows = True Then 'Platzname wurde bereits vergeben
                    Kopfzeile = res(279) ' "Platzname bereits vorhanden. Bitte neuen Namen wählen !"
                    Text = 64
                    Antwort = MsgBox(Kopfzeile, Text, res(115))
                    ' The reader is closed on every path out of this branch so the shared command
                    ' can run the next query.
                    dataReader.Close()
                    Combo.Focus()
                    Exit Sub
                End If
                dataReader.Close()


                'Platz ändern (bei Änderung des Platzbereichs oder der Platznummer)
            Case 1

                'Name ändern ?
                command.CommandText = "SELECT Name FROM Platzdat WHERE Name = ?"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("Name", Trim(Combo3.Text))
                dataReader = command.ExecuteReader
                command.Parameters.Clear()

                ' When changing a course, a found name is rejected only if the name in Combo
                ' differs from the name held in PlatznameAlt.
                If (dataReader.HasRows = True) And (RTrim(Combo.Text) <> RTrim(PlatznameAlt)) Then 'Platzname wurde bereits vergeben
                    Kopfzeile = res(279) ' "Platzname bereits vorhanden. Bitte neuen Namen wählen !"
                    Text = 64
                    Antwort = MsgBox(Kopfzeile, Text, res(115))
                    dataReader.Close()
                    Combo3.Focus()
                    Exit Sub
                End If
                dataReader.Close()

        End Select

        '******************************************************************************************************
        'Fehlen Löcher, Par oder Vorgaben ?  **************************************************************************
        For zaehler = 0 To ZIndex
            ' Val of an empty or non-numeric box is 0. A missing hole number only moves focus,
            ' with no message.
            If Val(TLoch(zaehler).Text) = 0 Then
                TLoch(zaehler).Focus()
                Exit Sub
            End If
            If Val(TPar(zaehler).Text) = 0 Then
                Kopfzeile = res(280) & " " & (zaehler + 1).ToString & "!"
                Text = 64
                Antwort = MsgBox(Kopfzeile, Text, res(115))
                TPar(zaehler).Focus()
                Exit Sub
            End If
            ' Total par over holes 0..ZIndex, later stored as PPar. For example, 18 holes of par 4
            ' give 72.
            Par = Par + Val(TPar(zaehler).Text)

            If Val(TVor1(zaehler).Text) = 0 Then
                Kopfzeile = res(281) & " " & (zaehler + 1).ToString & "!"
                Text = 64
                Antwort = MsgBox(Kopfzeile, Text, res(115))
                TVor1(zaehler).Focus()
                Exit Sub
            End If
            ' Indexes above 18 are rejected in both the first and second index columns.
            If Val(TVor1(zaehler).Text) > 18 Then
                Kopfzeile = res(282) ' "Vorgabenindex darf maximal 18,0 betragen !"
                Text = 64
                Antwort = MsgBox(Kopfzeile, Text, res(115))
                TVor1(zaehler).Focus()
                Exit Sub
            End If
            ' The second index column is checked only where its boxes are shown.
            If TVor2(zaehler).Visible = True Then
                If Val(TVor2(zaehler).Text) = 0 Then
                    TVor2(zaehler).Focus()
                    Exit Sub
                End If
                If Val(TVor2(zaehler).Text) > 18 Then
                    Kopfzeile = res(282) ' "Vorgabenindex darf maximal 18,0 betragen !"
                    Text = 64
                    Antwort = MsgBox(Kopfzeile, Text, res(115))
                    TVor2(zaehler).Focus()
                    Exit Sub
                End If
            End If
        Next zaehler

        '************************************************************************************
        'Vorgabenindexe 1-9 ungleich 10-18 ?            ************************************
        If ZIndex <= 17 Then
            ' For 9 or 18 holes, every pair of first-column indexes must differ. For 18 holes that
            ' means 153 pairs compared.
            For z = 0 To ZIndex - 1
                For i = z + 1 To ZIndex
                    If Val(TVor1(i).Text) = Val(TVor1(z).Text) Then
                        Kopfzeile = res(214) & (z + 1).ToString & res(283) & (i + 1).ToString & _
                                    res(284) & " (" & TVor1(z).Text.ToString & ") !"
                        Text = 64
                        Antwort = MsgBox(Kopfzeile, Text, res(115))
                        TVor1(i).Focus()
                        Exit Sub
                    End If
                Next i
            Next z
            'Watch-out für Pitch & Putt
            If ZIndex = 8 Then
                For z = 0 To ZIndex
                    PSI = Val(TVor1(z).Text) / 2
                    ' For a nine-hole layout, every index must be odd. Index 4 gives 2.0, which
                    ' equals CInt(2.0), so it is rejected. Index 5 gives 2.5, and CInt rounds that
                    ' to 2, so it passes.
                    If PSI = CInt(PSI) Then
                        Kopfzeile = res(214) & " " & (z + 1).ToString & ":" & _
                                    vbCr & res(286)
                        Text = 64
                        Antwort = MsgBox(Kopfzeile, Text, res(115))
                        TVor1(z).Focus()
                        Exit Sub
                    End If
                Next z
            End If

            'Lochnummern ungleich ?            ****************************
            For z = 0 To ZIndex - 1
                For i = z + 1 To ZIndex
                    If Val(TLoch(i).Text) = Val(TLoch(z).Text) Then
                        Kopfzeile = res(214) & " " & (z + 1).ToString & res(283) & " " & (i + 1).ToString & _
                                    res(1166) & " (" & TLoch(z).Text.ToString & ") !"
                        Text = 64
                        Antwort = MsgBox(Kopfzeile, Text, res(115))
                        TLoch(i).Focus()
                        Exit Sub
                    End If
                Next i
            Next z
        Else

            ' ZIndex above 17 means the three-nine layout (holes 0..26). IndexVersionA decides
            ' which of the two rule sets below applies.
            If IndexVersionA() Then 'Wenn Index-Version A gewählt wurde 

                'Vorgabenindexe und Lochnummern innerhalb der Abschläge ungleich ?
                For Tee = 0 To 2
                    ' Within each nine (0..8, 9..17, 18..26), every pair of holes is compared on
                    ' the first index, the second index and the hole number.
                    For z = (Tee * 9) To (Tee * 9) + 7
                        For i = z + 1 To (Tee * 9) + 8
                            If Val(TVor1(i).Text) = Val(TVor1(z).Text) Then
                                Kopfzeile = res(214) & " " & (z + 1).ToString & res(285) & (i + 1).ToString & _
                                            res(284) & " (" & TVor1(z).Text.ToString & ") !"
                                Text = 64
                                Antwort = MsgBox(Kopfzeile, Text, res(115))
                                TVor1(i).Focus()
                                Exit Sub
                            End If

                            If Val(TVor2(i).Text) = Val(TVor2(z).Text) Then
                                Kopfzeile = res(214) & " " & (z + 1).ToString & res(285) & (i + 1).ToString & _
                                            res(284) & " (" & TVor2(z).Text.ToString & ") !"
                                Text = 64
                                Antwort = MsgBox(Kopfzeile, Text, res(115))
                                TVor2(i).Focus()
                                Exit Sub
                            End If

                            If Val(TLoch(i).Text) = Val(TLoch(z).Text) Then
                                Kopfzeile = res(214) & " " & (z + 1).ToString & res(285) & " " & (i + 1).ToString & _
                                            res(1166) & " (" & TLoch(z).Text.ToString & ") !"
                                Text = 64
                                Antwort = MsgBox(Kopfzeile, Text, res(115))
                                TLoch(i).Focus()
                                Exit Sub
                            End If
                        Next i
                    Next z
                Next Tee

                'Vorgabenindexe der Abschläge 1 uns 2 ungleich ?
                Dim nBeginn(2), nEnde(2) As Short
                nBeginn(0) = 0
                nBeginn(1) = 9
                nBeginn(2) = 18

                nEnde(0) = 9
                nEnde(1) = 18
                nEnde(2) = 0

                For Tee = 0 To 2
                    For z = nBeginn(Tee) To nBeginn(Tee) + 8
                        For i = nEnde(Tee) To nEnde(Tee) + 8
                            If CInt(TVor2(i).Text) = CInt(TVor1(z).Text) Then
                                Kopfzeile = res(214) & " " & (z + 1).ToString & res(285) & (i + 1).ToString & _
                                            res(284) & " (" & TVor1(z).Text.ToString & ") !"
                                Text = 64
                                Antwort = MsgBox(Kopfzeile, Text, res(115))
                                TVor1(z).Focus()
                                Exit Sub
                            End If
                        Next i
                    Next z
                Next Tee
            Else      'Index-Version B
                '*************************************************************************
                'gerade / ungerade Vorgabenindexe überprüfen
                '*************************************************************************

                For Tee = 0 To 2
                    ' SlopeOK marks the first hole of each nine. That hole's first-column index
                    ' sets the parity, held in Gerade, that the other eight must share.
                    SlopeOK = True
                    For z = (Tee * 9) To (Tee * 9) + 8
                        If SlopeOK Then
                            SlopeOK = False
                            Gerade = IIf(Val(TVor1(z).Text) Mod 2 = 0, True, False)
                        Else
                            Value = IIf(Val(TVor1(z).Text) Mod 2 = 0, True, False)
                            If Value <> Gerade Then
                                ' Slope holds the parity text for the message. Which resource is
                                ' used depends on whether the expected parity was even.
                                Slope = IIf(Gerade, res(287), res(288))
                                'Gleiche Lage der Vorgabenindexe im "ganzen Kreis herumgehend" überprüfen
                                Kopfzeile = res(214) & " " & (z + 1).ToString & res(289) & " " & Slope & _
                                            res(290)
                                Text = 64
                                Antwort = MsgBox(Kopfzeile, Text, res(115))
                                TVor1(z).Focus()
                                Exit Sub
                            End If
                        End If
                    Next z
                Next Tee
                'Abschlag für Abschlag 10,12,.. überprüfen (nicht wie in Version A "durchzählen" !
                For z = 18 To 26
                    Value = IIf(Val(TVor2(z).Text) Mod 2 = 0, True, False)
                    If Value = Gerade Then
                        Slope = IIf(Gerade, res(287), res(288))
                        'Gleiche Lage der Vorgabenindexe im "ganzen Kreis herumgehend" überprüfen
                        Kopfzeile = res(214) & " " & (z + 1).ToString & res(289) & " " & Slope & res(290)
                        Antwort = MsgBox(Kopfzeile, Text, res(115))
                        TVor2(z).Focus()
                        Exit Sub
                    End If
                Next z
            End If
        End If

        ' Lengths are taken from the form only when the length option is ticked, and they fill
        ' only the row for tee LetzterAbschlag - 1.
        If CheckLänge.CheckState = CheckState.Checked Then
            For z = 0 To 26
                Lochlänge(LetzterAbschlag - 1, z) = CShort(Val(Laenge(z).Text))
            Next z
        End If
        '**************************************************************************
        'Neue Werte für Platzbereich in Array "Platz" einfüllen

        With Platz
            'Platzname
            .Name = LTrim(Combo3.Text)
            .PPar = Par

            'Platzbereich und Platznummer
            Select Case ZIndex

                Case 8 'Pitch & Putt 
                    .Bahnen = 1
                    .BahnenName = Combo4.SelectedIndex

                Case 17 '18-Loch
                    .Bahnen = 2
                    .BahnenName = 1
                Case Else 'Two Courses
                    .Bahnen = 3
                    .BahnenName = Combo4.SelectedIndex
            End Select
            ' ReDim without Preserve sizes fresh arrays for this record: 3 rows by as many tees as
            ' RB_Tee holds.
            ReDim .CR_m(2, UBound(RB_Tee))
            ReDim .CR_f(2, UBound(RB_Tee))
            ReDim .Slope_m(2, UBound(RB_Tee))
            ReDim .Slope_f(2, UBound(RB_Tee))
            '***************************************************************************
            'Werte für Abschläge
            ReDim .Par(26)
            ReDim .Vor1(26)
            ReDim .Vor2(26)
            ReDim .NR(27)
            ReDim .Laenge(UBound(RB_Tee), 26)
            For z = 0 To 2
                For i = LBound(RB_Tee) To UBound(RB_Tee)
                    .CR_m(z, i) = Wert_CR_m(z, i)
                    .CR_f(z, i) = Wert_CR_f(z, i)
                    .Slope_m(z, i) = Wert_Slope_m(z, i)
                    .Slope_f(z, i) = Wert_Slope_f(z, i)
                Next i
            Next z

            For z = LBound(RB_Tee) To UBound(RB_Tee)
                For i = 0 To 26
                    .Laenge(z, i) = Lochlänge(z, i)
                Next i
            Next z

            For z = 0 To 26
                .Par(z) = Val(TPar(z).Text)
                .Vor1(z) = Val(TVor1(z).Text)
                .Vor2(z) = Val(TVor2(z).Text)
                .NR(z) = Val(TLoch(z).Text)
            Next z
            Select Case Action

                Case 0
                    Kopfzeile = res(291) 'Platz wirklich aufnehmen / ändern ?
                    Text = 36 ' 4 + 32
                    Antwort = MsgBox(Kopfzeile, Text, res(115))

                    Select Case Antwort
                        Case vbYes 'Aufnehmen
                            ' A new course is saved with an empty old name.
                            Speicher_Platz(Platz, "")

                        Case vbNo
                            Exit Sub
                    End Select

                Case 1
                    Kopfzeile = res(227) 'Platz wirklich aufnehmen / ändern ?
                    Text = 36 ' 4 + 32
                    Antwort = MsgBox(Kopfzeile, Text, res(115))

                    Select Case Antwort
                        Case vbYes 'Aufnehmen
                            ' A changed course passes its previous name so Speicher_Platz can find
                            ' the stored entry.
                            Speicher_Platz(Platz, PlatznameAlt)
                        Case vbNo
                            Exit Sub
                    End Select

            End Select
            ' Reached only after a Yes answer, because No leaves at Exit Sub. PlatzChange tells
            ' other code that course data changed.
            MODULE1.PlatzChange = True
            Option18.Enabled = True
            Option27.Enabled = True
            Combo4.Enabled = True
            ' When MFlag is 12, the saved name is returned to the caller through Tag and the form
            ' closes. Otherwise Mnu_Neu is clicked to start a fresh entry.
            If MODULE1.MFlag = 12 Then
                Me.Tag = RTrim(Platz.Name)
                Me.Close()
            Else
                Mnu_Neu.PerformClick() 'Neuen / Abgeänderten Platz aufnehmen
            End If
        End With
    End Sub
#End Region

#Region "IndexVersionA"
    Public Function IndexVersionA() As Boolean

        Dim z As Short, y As Short

        For z = 0 To 17
            If Val(TVor1(z).Text) = Val(TVor2(z).Text) Or _
                (Val(TVor1(z).Text) > 0 And Val(TVor2(z).Text)) = 0 Then
                y = y + 1
            End If
        Next z

        ' y starts at 0 as a Short local, so y reaches 18 only if every one of the 18 holes was
        ' counted.
        IndexVersionA = IIf(y = 18, False, True)

    End Function
#End Region
End Class
