' Builds a printable profile sheet from a data file and shows or prints it. PProfil_Html reads a
' fixed sequence of values from SProfil1.dat under TempO and opens the read-only Word template
' PProfil.docx from the current directory. It writes those values into numbered shapes and a table
' of the template. It then either saves a Word document and prints its current page, or saves HTML
' and shows it modally in WebBrowser1. The HTML path stores DocNameDruck, which the print button
' (Command2) and the save button (Button1) later read from HTML_Pfad. objWord and the Eröffnet
' flag are shared by these methods.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Partial Class FWeb
    Inherits System.Windows.Forms.Form

    '*** Änderungen ***
    '*** Ende Änderungen ***

    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Used by Command2_Click; its Copies setting is read again after the dialog closes to set the
    ''' Word print count.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

#Region "Profil"
    '+++++ geändert V2.4.39
    Public Sub PProfil_Html(ByRef NurDruck As Boolean)

        ' Holds the MsgBox result only; it is not inspected.
        Dim erg As Long
        Dim ProfilEx As String
        ' These arrays are bound 17, so each holds 18 entries (0 to 17), matching the 18 shape
        ' slots per section in the template.
        Dim ProfilI(17) As String
        Dim ProfilSp(17) As String
        Dim ProfilSpI(17) As String
        Dim GespI(17) As String
        Dim GespSp(17) As String
        Dim GespSpI(17) As String '3.0.1
        Dim Platz(17) As String
        Dim DName As String 'V2.4.39
        Dim ProfilZss, ProfilP1zs, ProfilP1z, ProfilAdrVer As String
        Dim ProfilP1sp, ProfilZs As String
        Dim Stat2Sp, Stat2Zs, Stat2Total, Stat3Sp, Stat3Zs, Stat3Total As String
        Dim SFF As Integer
        Dim iP As Short
        Dim Faktor As Single
        Dim KopfNeu As String
        Dim rng As Word.Range
        Dim oTable As Word.Table

        ' The data file must sit in a Profil subfolder of TempO; if it is missing, FileOpen fails
        ' and control jumps to Error_.
        ProfilEx = TempO & "\Profil\" & "SProfil1.dat"

        On Error GoTo Error_

        '++++++ geändert V3.5.40
        SFF = FreeFile()
        ' Input reads one delimited field per call, so the reads below must stay in exactly the
        ' writer's order. That is 5 header fields, 18 triples, 8 statistics, 18 triples and 18
        ' places, 139 fields in all; adding or reordering one shifts every later value.
        FileOpen(SFF, ProfilEx, OpenMode.Input)
        Input(SFF, ProfilZss)
        Input(SFF, ProfilP1zs)
        Input(SFF, ProfilP1z)
        Input(SFF, KopfNeu)
        Input(SFF, ProfilAdrVer)
        For iP = 0 To 17
            Input(SFF, ProfilI(iP))
            Input(SFF, ProfilSp(iP))
            Input(SFF, ProfilSpI(iP))
        Next iP
        Input(SFF, ProfilP1sp)
        Input(SFF, ProfilZs)
        Input(SFF, Stat2Sp)
        Input(SFF, Stat2Zs)
        Input(SFF, Stat2Total)
        Input(SFF, Stat3Sp)
        Input(SFF, Stat3Zs)
        Input(SFF, Stat3Total)
        For iP = 0 To 17
            Input(SFF, GespI(iP))
            Input(SFF, GespSp(iP))
            Input(SFF, GespSpI(iP))
        Next iP
        For iP = 0 To 17
            Input(SFF, Platz(iP))
        Next iP
        FileClose(SFF)

        Dim Faktor2 As Single
        ' 150 mm gives about 425.2 points (150 × 2.8346), the width passed to MaxTextP2 for the
        ' file name and the header text.
        Faktor = MillimetersToPoints(150) 'entspricht 100%

        '++++++ geändert V2.4.39
        'alle überflüssigen Zeichen aus Dateiname entfernen
        '++++ geändert V 3.8.01
        DName = DateiNameProfil(KopfNeu & "#")

        Faktor2 = 12
        DName = MaxTextP2(Faktor, Faktor2, 1, DName)

        If NurDruck Then
            With FWarteDruck 'V6.2.02 
                .Label1.Text = res("769") '"Druck      der  Profilausgabe    aktiv"
                .Label2.Text = ""
            End With
        Else
            With FWarteDruck
                .Label1.Text = res("769") '"Druck      der Profil-Ansicht  aktiv"
                .Label2.Text = ""
            End With
        End If
        Aktiviere_FWarteDruck(1, 100)
        Aktiviere_FWarteDruck(20, 100)
        '++++++

        'Word-Datei oeffnen
        'Create a new instance of the Word Application object

        objWord = CreateObject("Word.Application")

        With objWord
            ' The template is found through CurDir(), so the working directory must be the folder
            ' holding PProfil.docx. Button1_Click sets it to TempO with ChDir. Opening it
            ' read-only keeps the template itself unchanged; results go out through SaveAs.
            .Documents.Open(CurDir() & "\PProfil.docx", [ReadOnly]:=True)
            .Documents.Item(CurDir() & "\PProfil.docx").Activate()
11:
            '+++++ geändert V2.4.38
            '**********************
            '       Kopfdaten
            '**********************

            .ActiveDocument.Shapes.Item(42).Left = 101
            ' Shape positions are in points; shapes 45 and 46 are repositioned before their text
            ' is filled below.
            .ActiveDocument.Shapes.Item(45).Top = 156
            .ActiveDocument.Shapes.Item(46).Top = 219

            rng = .ActiveDocument.Shapes.Item(1).TextFrame.TextRange
            With rng
                .Paragraphs(1).Range.InsertBefore(res("700"))

            End With

            rng = .ActiveDocument.Shapes.Item(2).TextFrame.TextRange  'DateTime1, DateTime2
            With rng
                .Paragraphs(1).Range.InsertBefore(ProfilP1zs)
                .Paragraphs(2).Range.InsertBefore(ProfilP1z)
            End With

            rng = .ActiveDocument.Shapes.Item(4).TextFrame.TextRange  'DateTime3
            Faktor2 = 12
            rng.Paragraphs(1).Range.InsertBefore(MaxTextP2(Faktor, Faktor2, 1, KopfNeu))

            rng = .ActiveDocument.Shapes.Item(5).TextFrame.TextRange 'DateTimeTeile
            With rng
                .Paragraphs(1).Range.InsertBefore(ProfilAdrVer)
                ' The old second paragraph is removed and a new one added, so paragraph 2 below is
                ' a fresh paragraph that gets its own 10-point font.
                .Paragraphs(2).Range.Delete()
                .Paragraphs.Add()

                With .Paragraphs(2).Range 'Trenncode
                    .Font.Size = 10
                    .InsertBefore(res("701"))
                End With
            End With

            rng = .ActiveDocument.Shapes.Item(45).TextFrame.TextRange
            rng.Paragraphs(1).Range.InsertBefore(ProfilP1sp)

            rng = .ActiveDocument.Shapes.Item(46).TextFrame.TextRange
            rng.Paragraphs(1).Range.InsertBefore(ProfilZs)

            Aktiviere_FWarteDruck(40, 100)

            '2.4.06
            'Einfügetext für Springer

            For iP = 0 To 17
                ' Shapes 6 to 23 take the first 18 entries, one per index. The second section uses
                ' 24 to 41 and the place list uses 47 to 64, so the template's shape numbering
                ' must not change.
                rng = .ActiveDocument.Shapes.Item(6 + iP).TextFrame.TextRange 'Code SN1
                With rng
                    .Paragraphs(1).Range.InsertBefore("PAR " & ProfilI(iP))
                    .Paragraphs(2).Range.InsertBefore(ProfilSp(iP))
                    .Paragraphs(3).Range.InsertBefore(res("712") & "  " & ProfilSpI(iP)) 'PA
                End With
            Next iP

            '**********************
            '       Profilkopf
            '**********************
            oTable = .ActiveDocument.Shapes.Item(42).TextFrame.TextRange.Tables.Item(1)
            With oTable 'Statistikdaten
                ' Only the label cells are emptied first. The value cells below use InsertBefore
                ' without clearing, so any template text in them stays after the inserted value.
                .Cell(1, 4).Range.Delete()
                .Cell(1, 4).Range.InsertBefore("Total")
                .Cell(2, 1).Range.Delete()
                .Cell(2, 1).Range.InsertBefore(res("187"))
                .Cell(3, 1).Range.Delete()
                .Cell(3, 1).Range.InsertBefore(res("188"))

                .Cell(4, 1).Range.Delete()
                ' Row 4 receives only its label; no value is written into its other cells.
                .Cell(4, 1).Range.InsertBefore(res("520"))


                .Cell(1, 2).Range.InsertBefore(ProfilP1sp)
                .Cell(2, 2).Range.InsertBefore(Stat2Sp)
                .Cell(2, 3).Range.InsertBefore(Stat2Zs)
                .Cell(2, 4).Range.InsertBefore(Stat2Total)
                .Cell(1, 3).Range.InsertBefore(ProfilZs)
                .Cell(3, 2).Range.InsertBefore(Stat3Sp)
                .Cell(3, 3).Range.InsertBefore(Stat3Zs)
                .Cell(3, 4).Range.InsertBefore(Stat3Total)

                '**********************
                '       Spiel- und Ansetzliste
                '**********************
            End With

            ' Aktiviere_FWarteDruck is called with rising first arguments (1, 20, 40, 60, 90, 100)
            ' against 100 as the run proceeds.
            Aktiviere_FWarteDruck(60, 100)
            rng = .ActiveDocument.Shapes.Item(43).TextFrame.TextRange
            With rng
                .Paragraphs(1).Range.Delete()
                .Paragraphs(1).Range.InsertBefore(res("717"))
            End With
            For iP = 0 To 17
                rng = .ActiveDocument.Shapes.Item(24 + iP).TextFrame.TextRange 'Code SN1
                With rng
                    .Paragraphs(1).Range.InsertBefore("PAR " & GespI(iP))
                    .Paragraphs(2).Range.InsertBefore(GespSp(iP))
                    .Paragraphs(3).Range.InsertBefore(res("712") & "  " & GespSpI(iP))
                End With
            Next iP


            '**********************
            '       Ansetzliste
            '**********************
            Aktiviere_FWarteDruck(90, 100)
            rng = .ActiveDocument.Shapes.Item(65).TextFrame.TextRange
            With rng
                .Paragraphs(1).Range.Delete()
                .Paragraphs(1).Range.InsertBefore(res("772"))
            End With

            For iP = 0 To 17
                rng = .ActiveDocument.Shapes.Item(47 + iP).TextFrame.TextRange 'Code SN1
                With rng
                    ' The entry number is 1-based, so iP = 0 is shown as 1 and iP = 17 as 18.
                    .Paragraphs(1).Range.InsertBefore(res("770") & " " & (iP + 1).ToString)
                    .Paragraphs(2).Range.InsertBefore(Platz(iP) & ".")
                    .Paragraphs(3).Range.InsertBefore(res("712"))
                End With
            Next iP

            '**********************
            '       Endetext
            '**********************
            rng = .ActiveDocument.Shapes.Item(44).TextFrame.TextRange
            With rng
                .Paragraphs(1).Range.InsertBefore(EndeDokument1)
                .Paragraphs(2).Range.InsertBefore(EndeDokument2) '3.0.1
            End With

            '**********************
            '  Speichern unter -> HTML
            '**********************
10:
            Aktiviere_FWarteDruck(100, 100)
            If NurDruck Then
                ' In print-only mode the sheet is saved in Word document format, not HTML, even
                ' though the target folder is HTML_Pfad.
                .ActiveDocument.SaveAs(FileName:=HTML_Pfad & DName, _
                    FileFormat:=Word.WdSaveFormat.wdFormatDocument)

                '*** Änderungen ***
                DocName = .ActiveDocument.Name
                ' Background:=False makes PrintOut finish before the document is closed and Word
                ' quits on the next lines.
                .ActiveDocument.PrintOut(Background:=False, Range:=Word.WdPrintOutRange.wdPrintCurrentPage)

                .ActiveDocument.Close()
                WordBeenden()
                ' The saved document's full path is passed to Tod after Word has released the
                ' file.
                Tod((HTML_Pfad & DocName))

            Else
                .ActiveDocument.SaveAs(FileName:=HTML_Pfad & DName, _
                  FileFormat:=Word.WdSaveFormat.wdFormatHTML)
                ' DocNameDruck is set only on this path, and Command2_Click and Button1_Click
                ' depend on it. Using those buttons is only meaningful after this branch has run.
                DocNameDruck = .ActiveDocument.Name
                DocName = .ActiveDocument.Name
                .ActiveDocument.Close()
                WordBeenden()

                Eröffnet = False
                FWarteDruck.Hide()

                WebBrowser1.Navigate(HTML_Pfad + DocName)
                ' ShowDialog blocks until the form closes, so the Hide below runs only after the
                ' user has left the browser view.
                Me.ShowDialog()
            End If
        End With
        FWarteDruck.Hide()

        Exit Sub

Error_:

        FWarteDruck.Hide()

        ' FileClose without arguments closes every file opened through FileOpen, which covers an
        ' error raised while SProfil1.dat was still open.
        FileClose()
        ' WordBeenden returns at once when objWord is already Nothing, so calling it here is
        ' harmless when Word was never started.
        WordBeenden()
        If Eröffnet = True Then
            erg = MsgBox(res("569"), 16, "Master of Tournaments©") 'Vorhandene Version wird gerade bearbeitet. Versionen können nicht gleichzeitig bearbeitet werden!
        Else
            Wordexists()
        End If
    End Sub
    ''' <summary>
    ''' For KopfNeu = "Cup: Open", the input is "Cup: Open#" and the whole string becomes
    ''' TeilName(1). No "·" is found, so the parts rejoin to "Cup: Open#". The ":" and "#" then
    ''' become spaces and Trim leaves "Cup  Open", which is returned behind res("700") and "_".
    ''' TeilName has 11 slots, so more than ten "#" segments overflow it.
    ''' </summary>
    Public Function DateiNameProfil(ByVal DName As String, Optional ByRef StartArt As String = "") As String

        Dim TeilName() As String
        Dim i, iLen As Short
        Dim IAnz As Short
        Dim c As Object
        ReDim TeilName(10)
        c = New Object() {"\", "/", ":", "*", "?", "|", ">", "<", "#"}
        IAnz = 0

        i = 1
        Dim tmax As Short
        Dim HilfOk As Boolean
ProfilLoop:
        ' Each part keeps its closing "#"; InStr returns 0 once i passes the end of the string,
        ' which ends the loop.
        tmax = InStr(i, DName, "#") 'V4.4.01 bis zwischen Tunier und Profil
        If tmax = 0 Then GoTo Step2
        IAnz = IAnz + 1
        TeilName(IAnz) = Mid(DName, i, tmax - i + 1)
        i = tmax + 1
        GoTo ProfilLoop

Step2:
        i = 1 'in TeilName(1) löschen
ProfilLoopi:
        tmax = InStr(i, TeilName(1), "·") 'V4.4.01
        ' iLen starts at 0, so the loop runs until it has found a second "·" or none. For "A · B ·
        ' C#" the second "·" is at 7, and Step3 keeps the first 5 characters, "A · B".
        HilfOk = tmax = 0 Or iLen = 1
        If HilfOk Then GoTo Step3
        i = tmax + 1
        iLen = 1
        GoTo ProfilLoopi

Step3:
        If tmax > 0 Then TeilName(1) = Strings.Left(TeilName(1), tmax - 2)

Step4:
        For i = 2 To IAnz
            ' For later parts the trailing "#" is cut. Everything up to a ":" is also removed,
            ' together with one further character. With "Ort: Bern#" this yields "Bern".
            TeilName(i) = Strings.Left(TeilName(i), Len(TeilName(i)) - 1)
            tmax = InStr(1, TeilName(i), ":")
            If tmax > 0 Then TeilName(i) = Strings.Right(TeilName(i), Len(TeilName(i)) - tmax - 1)
        Next

        tmax = InStr(1, TeilName(IAnz), "·") 'V4.4.01
        If tmax > 0 Then TeilName(IAnz) = Strings.Left(TeilName(IAnz), tmax - 2)

Step5:
        DName = ""
        For i = 1 To IAnz
            DName = DName & TeilName(i) & " · "
        Next
        ' This removes the last " · " separator added by the join loop.
        DName = Strings.Left(DName, Len(DName) - 3)

        For i = 0 To 8
Step6:
            tmax = InStr(DName, c(i))
            If tmax > 0 Then
                ' After each replacement the same character is searched again from the start until
                ' no occurrence is left, then the next character in c is taken.
                Mid(DName, tmax, 1) = " "
                GoTo Step6
            End If
        Next

Step7:
        'ensprechend tiefer, weil
        'html daskennenlernenjava.htm
        'sonst im html problem
        If Len(DName) > 180 Then DName = Strings.Left(DName, 180)
        If Not IsNothing(StartArt) Then DName = DName & StartArt
        DName = Trim(DName)
        Return res("700") & "_" & DName
    End Function
    ''' <summary>
    ''' All leading carriage returns are removed but only one trailing one, so vbCr &amp; vbCr &amp;
    ''' "abc" &amp; vbCr &amp; vbCr gives "abc" &amp; vbCr. Because the parameter is ByRef, the
    ''' caller's variable is changed too.
    ''' </summary>
    Public Function BereinigeVBCR(ByRef Text_Renamed As String) As String
        'alle Vorlaufenden Vbcr löschen
        Do While Strings.Left(Text_Renamed, 1) = vbCr
            Text_Renamed = Strings.Right(Text_Renamed, Len(Text_Renamed) - 1)
        Loop

        'Nachlaufende Vbcr löschen     
        If Strings.Right(Text_Renamed, 1) = vbCr Then
            Text_Renamed = Strings.Left(Text_Renamed, Len(Text_Renamed) - 1)
        End If
        Return Text_Renamed
    End Function
    Public Function MillimetersToPoints(ByVal Millimeter As Single) As Double
        'Output: Points
        MillimetersToPoints = 2.834645714285714 * Millimeter
        '1 Millimeter = 2,834645714285714 Points
        '1 Point = 0,3527777142857004 Millimeter
    End Function
    Private Sub WordBeenden()
        If objWord Is Nothing Then Exit Sub
        Try
            ' Word is closed without saving, and any error from Quit is ignored so the reference
            ' is always cleared on the next line.
            objWord.Quit(SaveChanges:=Word.WdSaveOptions.wdDoNotSaveChanges)
        Catch ex As Exception
        End Try
        objWord = Nothing
    End Sub
#End Region

    '*****************************
    '*** WebBrowser
    '*****************************
    Private Sub FWeb_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        ' Closing this form clears FStart's TopMost flag before the form is disposed.
        FStart.TopMost = False
        Dispose()
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        '-- ausdrucken
        Dim neues As PrintDialog

        neues = PrintDialog1

        With neues
            .AllowSomePages = False
            .AllowSelection = False
            .AllowPrintToFile = False
            ' Current-page, selection and page-range options are switched off, so only
            ' whole-document printing and the copy count are taken from the dialog.
            .AllowCurrentPage = False ' wird nicht korrekt gedruckt
        End With

        With neues
            ' Display the dialog.
            .ShowHelp = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Refresh()
                ' The chosen printer name is stored in PrinterName before the validity check, so
                ' it stays set even when printing is abandoned.
                PrinterName = .PrinterSettings.PrinterName
                If Not .PrinterSettings.IsValid Then
                    MessageBox.Show(res("780")) '"Drucker ist nicht angeschlossen!"
                    Exit Sub
                End If

                ' The button is disabled while Word prints, which prevents a second click from
                ' starting another Word instance. It is enabled again only on the success path.
                Command2.Enabled = False
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                objWord = CreateObject("Word.Application")
                With objWord
                    .Documents.Open(FileName:=HTML_Pfad & DocNameDruck)
                    ' Eröffnet marks that Word holds the HTML file open. PProfil_Html's error
                    ' handler uses it to pick its message.
                    Eröffnet = True
                    .Documents.Item(HTML_Pfad & DocNameDruck).Activate()

                    '          Format:
                    '               Datei-Offset
                    '               Intervall  :  Datei-Offset für das Drucken angeben
                    '               alle Seiten   :  Alle Seiten werden gedruckt.
                    '                                Befinden sich Daten im Verteilen-Feld, werden nur die Seiten der Datei im Feld gedruckt.
                    '      Copies    Zahl      Anz. der zu druckenden Exemplare
                    .ActiveDocument.PrintOut(Background:=False, Range:=Word.WdPrintOutRange.wdPrintAllDocument, Copies:=PrintDialog1.PrinterSettings.Copies)

                    .ActiveDocument.Close()
                End With
                WordBeenden()
                Eröffnet = False
                Command2.Enabled = True
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End If
        End With
    End Sub
    Public Function Leerstring(ByVal PString As String) As String
        If Len(PString) > 0 Then
            ' A string that begins with Chr(0) is treated as empty as a whole, even if text
            ' follows. Otherwise only trailing spaces are removed.
            If Asc(Strings.Left(PString, 1)) = 0 Then
                Leerstring = ""
            Else
                Leerstring = RTrim(PString)
            End If
        Else
            Leerstring = ""
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim erg As Long
        Dim Caption As String 'V3.5.49

        Dim RetVal As Integer
        Dim File As SHFILEOPSTRUCT 'Vorkommen SHFileOperation

        ' Kein Download möglich, weil kein Pfad vorhenden ist
        ' also nur über speichern unter möglich

        Dim DateiOhneEndung As String
        ' SuffixEx cuts at the first dot, so a name such as "a.b.htm" becomes "a".
        DateiOhneEndung = SuffixEx(DocNameDruck)

        With SaveFileDialog1

            .Reset()
            .Filter = "*.htm|*.htm"
            .FileName = DateiOhneEndung
            .Title = DateiOhneEndung + " speichern unter:"

            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)

            'Abfrage ob abgebrochen wurde
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                ' On cancel nothing is copied and the working directory is left as it was.
                .Dispose()
                Exit Sub
            End If

            Me.Refresh()
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            '**********************************************
            '  Kopieren der Textdatei (alle Teilnehmer)
            '**********************************************
            '++++++ geändert
            File.wFunc = 2 'FO_COPY
            ' The shell copy operation expects each path list to end with an extra null, which the
            ' appended Chr(0) provides.
            File.pFrom = HTML_Pfad + DocNameDruck & Chr(0)
            File.pTo = SaveFileDialog1.FileName & Chr(0)
            File.fFlags = 16
        End With
        ' A return value of 0 from SHFileOperation means success; any other value selects the
        ' failure message below.
        RetVal = SHFileOperation(File)

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        If RetVal = 0 Then
            Caption = res("908")
        Else
            Caption = res("909")
        End If
        erg = MsgBox(Caption, 64, "Master of Tournaments©")
        ' The working directory is set to TempO after every completed copy attempt, successful or
        ' not. PProfil_Html resolves its template through CurDir().
        ChDir(TempO)

    End Sub

    Public Function SuffixEx(ByVal Filename As String) As String
        ' l liefert Datei ohne Pfad
        ' k liefert Datei ohne Suffix
        Dim sp As Integer
        SuffixEx = Filename
        ' The function cuts at the first dot rather than the last, and a name without a dot comes
        ' back unchanged.
        sp = InStr(Filename, ".")
        If sp > 0 Then
            SuffixEx = Strings.Left(Filename, sp - 1)
        End If
    End Function

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

End Class
