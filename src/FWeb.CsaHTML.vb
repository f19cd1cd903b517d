' Fills a Word template with Competition Stableford Adjustment figures and shows the result as
' HTML inside this form. CsaHTML opens Csa.doc read-only through Word automation, reads fifteen
' values in fixed order from Csa.txt and the first record of Datum.dat, then writes them into
' cells of the template's first table, each by inserting text ahead of the cell's existing
' paragraph content. The filled document is saved as HTML under HTML_Pfad, Word is shut down, and
' WebBrowser1 loads the saved file before the form is shown modally. The Eröffnet flag tells the
' error handler whether a document is still open and must be closed.
Partial Friend Class FWeb
    Inherits System.Windows.Forms.Form
    Sub CsaHTML()
        ' Any failure jumps to fehler, which hides the wait form, closes all open files and shuts
        ' Word down before showing a message.
        On Error GoTo fehler
        Dim Kz, datwinX As String
        Dim Datei As Short
        Dim DruckBereich, anzteiln, anzklasse, anzteilns, DatumKonvers(3) As Short
        Dim Vorgabenklasse(3), inputKonv(1) As Short
        Dim RndWert As Single
        Dim datwin As DatumTyp
        Dim RndOK_Am_Ende As Short
        Dim Percent(3) As Single
        Dim pcs As Word.Cell
        Dim txt As String
        Dim cc(1) As Short
        ' Progress is reported to the wait form as a value out of 100, advancing through 1, 5, 50
        ' and 100 as the steps complete.
        Aktiviere_FWarteDruck(1, 100)
        With FWarteDruck
            datwinX = CurDir() & "\Csa.doc"
            .Label1.Text = "Competition Stableford Adjustment (CSA) wird erstellt...."
            .Label2.Text = ""
        End With
        Aktiviere_FWarteDruck(5, 100)
        Cursor.Current = Cursors.WaitCursor
        objWord = CreateObject("Word.Application")

        With objWord

            ' Opening read-only leaves the template unchanged, because the result is written to a
            ' separate HTML file by SaveAs further down.
            .Documents.Open(datwinX, ReadOnly:=True)
            .Documents.Item(datwinX).Activate()
            ' Set as soon as the document is open so the error handler closes it; it is cleared
            ' again once the document has been closed normally.
            Eröffnet = True
            Aktiviere_FWarteDruck(50, 100)
            Datei = FreeFile()
            ' The Input calls must follow the order in which the values were written to Csa.txt;
            ' the file is looked up relative to the current directory.
            FileOpen(Datei, "Csa.txt", OpenMode.Input)
            Input(Datei, Kz)
            Input(Datei, anzteiln)
            Input(Datei, anzteilns)
            Input(Datei, RndWert)
            Input(Datei, RndOK_Am_Ende)
            Input(Datei, Vorgabenklasse(1))
            Input(Datei, Vorgabenklasse(2))
            Input(Datei, Vorgabenklasse(3))
            Input(Datei, Percent(1))
            Input(Datei, Percent(2))
            Input(Datei, Percent(3))
            Input(Datei, DatumKonvers(1))
            Input(Datei, DatumKonvers(2))
            Input(Datei, DatumKonvers(3))
            Input(Datei, DruckBereich)

            FileClose(Datei)

            ' Random access with the record length of DatumTyp reads exactly one record, record 1.
            FileOpen(Datei, "Datum.dat", OpenMode.Random, RecordLength:=Len(datwin))
            FileGet(Datei, datwin, 1)
            FileClose(Datei)

            inputKonv(0) = 10 : inputKonv(1) = 15
            cc(0) = 34 : cc(1) = 35
            ' Kz is compared as text against a fixed date-style string; the result 0 or 1 indexes
            ' both inputKonv and cc, so an earlier Kz gives 34 points and a lower bound of 10, a
            ' later one 35 points and 15.
            anzklasse = IIf(Kz < "20080101", 0, 1)

            pcs = objWord.ActiveDocument.Tables(1).Cell(2, 1)
            With pcs
                ' InsertBefore keeps whatever label or formatting the template already has in the
                ' paragraph and places the value in front of it.
                .Range.Paragraphs(1).Range.InsertBefore(TurnierName())
                .Range.Paragraphs(2).Range.InsertBefore(RTrim(datwin.Turnier))
                .Range.Paragraphs(3).Range.InsertBefore(SchreibDat(Kz, False))
            End With


            pcs = objWord.ActiveDocument.Tables(1).Cell(4, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(CStr(anzteiln))
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(5, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(CStr(Vorgabenklasse(1)))
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(6, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(CStr(Vorgabenklasse(2)))
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(7, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(CStr(Vorgabenklasse(3)))
            End With

            ' The stated point threshold follows anzklasse, for example "mit 35 Stablefordpunkten"
            ' when anzklasse is 1.
            txt = "Anzahl Spieler in DGV-Vorgabenklasse 1 bis 4 mit " & CStr(cc(anzklasse)) & " Stablefordpunkten und mehr"
            pcs = objWord.ActiveDocument.Tables(1).Cell(8, 2)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(txt)
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(8, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(CStr(anzteilns))
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(10, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(Format$(Percent(1), "0.00") & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(11, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(Format$(Percent(2), "0.00") & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(12, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(Format$(Percent(3), "0.00") & "%")
            End With

            txt = "Prozentualer Anteil der Spieler mit " & CStr(cc(anzklasse)) & " Stablefordpunkten oder mehr aus den Klassen 1 bis 4 im Verhältnis zu allen in Klasse 1 bis 4"
            pcs = objWord.ActiveDocument.Tables(1).Cell(13, 2)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(txt)
            End With
            pcs = objWord.ActiveDocument.Tables(1).Cell(13, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(Format$(RndWert, "0.00") & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(15, 3)
            With pcs
                ' The three DatumKonvers values are shown here with a percent sign and again in
                ' row 21 as bare numbers.
                Dim ux1 As Short : ux1 = DatumKonvers(1) : txt = ux1.ToString
                .Range.Paragraphs(1).Range.InsertBefore(txt & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(16, 3)
            With pcs
                Dim ux1 As Short : ux1 = DatumKonvers(2) : txt = ux1.ToString
                .Range.Paragraphs(1).Range.InsertBefore(txt & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(17, 3)
            With pcs
                Dim ux1 As Short : ux1 = DatumKonvers(3) : txt = ux1.ToString
                .Range.Paragraphs(1).Range.InsertBefore(txt & "%")
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(18, 3)
            With pcs
                txt = RndOK_Am_Ende.ToString
                .Range.Paragraphs(1).Range.InsertBefore(txt & "%")
            End With
            ' For 30 or fewer results the heading uses the lower bound chosen by anzklasse, for
            ' example "für 15 bis 30" when anzklasse is 1.
            If anzteiln > 30 Then txt = "CSA-Tabelle für mehr als 30 gültige Spielergebnisse" Else txt = "CSA-Tabelle für " & inputKonv(anzklasse).ToString & " bis 30 " & "gültige Spielergebnisse"
            pcs = objWord.ActiveDocument.Tables(1).Cell(19, 1)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(txt)
            End With

            pcs = objWord.ActiveDocument.Tables(1).Cell(21, 1)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(DatumKonvers(1).ToString)
            End With
            pcs = objWord.ActiveDocument.Tables(1).Cell(21, 2)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(DatumKonvers(2).ToString)
            End With
            pcs = objWord.ActiveDocument.Tables(1).Cell(21, 3)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(DatumKonvers(3).ToString)
            End With
            pcs = objWord.ActiveDocument.Tables(1).Cell(21, 4)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(RndOK_Am_Ende.ToString)
            End With
            ' The value 33 is shown as +3 with a note; other positive values get a leading plus (2
            ' gives "+2"), while zero and negative values use general formatting (-1 gives "-1").
            Select Case DruckBereich
                Case 33
                    DruckBereich = 3 : txt = Format$(DruckBereich, "+0") & " (Nur Unterspielungen)"
                Case Is > 0
                    txt = Format$(DruckBereich, "+0")
                Case Else
                    txt = Format$(DruckBereich, "")
            End Select
            pcs = objWord.ActiveDocument.Tables(1).Cell(21, 5)
            With pcs
                .Range.Paragraphs(1).Range.InsertBefore(txt)
            End With

            ' Two empty paragraphs are added after the first one, so the cell has a second and
            ' third paragraph to hold the footer lines.
            pcs = objWord.ActiveDocument.Tables(1).Cell(22, 1)
            With pcs
                With .Range.Paragraphs(1).Range
                    .InsertParagraphAfter()
                    .InsertParagraphAfter()
                End With
            End With

            ' The cell is fetched again so that its Range includes the paragraphs just inserted.
            pcs = objWord.ActiveDocument.Tables(1).Cell(22, 1)
            With pcs
                With .Range.Paragraphs(2).Range
                    .Bold = False
                    .Font.Size = 8
                    .InsertBefore("Master of Tournaments " & VersNr() & " · Copyright© 1994-2019 Jan Beispiel")
                End With
                With .Range.Paragraphs(3).Range
                    .Bold = False
                    .Font.Size = 8
                    .InsertBefore(res("4") & " " & Eigner)
                End With
            End With

            Aktiviere_FWarteDruck(100, 100) ' Prozentzahl sichtbar 
            With objWord.ActiveDocument
                ' Saving in HTML format makes the saved file the one the browser control displays.
                .SaveAs(FileName:=HTML_Pfad & "CSA", FileFormat:=Word.WdSaveFormat.wdFormatHTML)
            End With
            ' The name is captured before Close, because it is needed for navigation after the
            ' document and Word are gone.
            DocName = objWord.ActiveDocument.Name : DocNameDruck = DocName
            With objWord.ActiveDocument : .Close() : End With
            WordBeenden()

            ' Cleared before the dialog is shown, so a later error cannot try to close a document
            ' that has already been closed.
            Eröffnet = False

            Me.WebBrowser1.Navigate(HTML_Pfad & DocNameDruck)
            ' Clearing TopMost keeps the start form from staying in front of the modal dialog.
            FStart.TopMost = False
            FWarteDruck.Hide()
            Me.ShowDialog()

        End With
        objWord = Nothing
        FWarteDruck.Hide() : Exit Sub
fehler:
        ' FileClose without arguments closes every file opened with FileOpen, including one left
        ' open when an Input call fails.
        FWarteDruck.Hide() : FileClose()
        Cursor.Current = Cursors.Default
        If Eröffnet Then Eröffnet = False : objWord.ActiveDocument.Close()
        WordBeenden()
        Dim msgtyp, titel, Meldung As String
        Meldung = res("910") : msgtyp = 16 : titel = "Master of Tournaments©"
        ' Style 16 shows the message with the critical-error icon.
        Dim rsb As Long = MsgBox(Meldung, msgtyp, titel)

    End Sub
End Class
