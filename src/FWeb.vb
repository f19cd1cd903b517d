' Fills a Word template through COM automation with a heading, a round count, a picture and two
' footer lines, then either saves it as a Word document and prints it, or saves it as HTML in a
' temp folder and shows it in the embedded browser. Stamm_Html is the entry point. It reports
' progress through FWarteDruck and sets DocName and DocNameDruck, which the Activated handler
' reads for the caption. The Eröffnet flag tells the error handler whether Word was reached, and
' Closing deletes the HTML folder again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class FWeb
	Inherits System.Windows.Forms.Form
	Private Pfadvon As String
	Dim DocNameDruck As String
    Dim DocName As String
    Dim objWord As Word.Application
    ''' <summary>
    ''' Built once when the form is created, from TempO. The trailing backslash lets file names be
    ''' appended directly.
    ''' </summary>
    Dim HTML_Pfad As String = TempO & "\HTML\"
    ''' <summary>
    ''' Set right after the template opens and cleared once the HTML copy is closed. The error
    ''' handler uses it to pick between message res(569) and Wordexists().
    ''' </summary>
    Dim Eröffnet As Boolean
    Dim EndeDokument1 As String
    Dim EndeDokument2 As String
    Private Const vbBlack As Integer = 0

    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

    Sub Stamm_Html(ByVal SpeicherPfad As String, ByRef Zeile1 As String, ByRef SpName As String, ByRef Runden As Short, ByRef NurDruck As Boolean, ByRef Anzeige As Boolean, ByVal copies As Short)
        On Error GoTo fin

        Dim X As Short
        Dim Rck As Long
        Dim Wert As String
        Dim Antwort As String
        Dim Titel As String
        Dim Typ As String
        Dim SpName_Datei As String
        SpName_Datei = SpName
        ' Only the first comma becomes a space, so "Müller, Hans" is saved as "Müller  Hans". The
        ' labels and heading still use SpName unchanged.
        X = InStr(SpName_Datei, ",")
        If X > 0 Then Mid(SpName_Datei, X, 1) = " "
        Wert = res(1035) & SpName_Datei
        If NurDruck Then
            With FWarteDruck
                .Label1.Text = res(1031)
                .Label2.Text = res(1032) & " " & SpName
            End With
        Else
            With FWarteDruck
                .Label1.Text = res(751)
                .Label2.Text = res(714) & ": " & SpName
            End With
        End If
        ' Progress goes 10, then 60, then 100 out of 100 as the steps complete.
        Aktiviere_FWarteDruck(10, 100)
        objWord = CreateObject("Word.Application")
        With objWord.Documents
            ' The template is opened read-only, so the later SaveAs writes a new file and
            ' Stamm.docx stays unchanged.
            .Open(VB.CurDir() & "\Stamm.docx", ReadOnly:=True)
            .Item(VB.CurDir() & "\Stamm.docx").Activate()

        End With
        Eröffnet = True
        'Aufruf
        Aktiviere_FWarteDruck(60, 100)

        ' Shapes are addressed by index, so the template must hold at least three shapes in this
        ' order: heading, subtitle, footer.
        With objWord.ActiveDocument.Shapes
            .Item(2).Height = 37

            .Item(3).Top = .Item(3).Top + 58
        End With
        'Überschrift einsetzen
        Dim rng As Word.Range
        With objWord.ActiveDocument.Shapes

            rng = .Item(1).TextFrame.TextRange
            With rng
                ' InsertBefore puts the text ahead of whatever the template paragraph already
                ' contains.
                .Paragraphs(1).Range.InsertBefore(SpName)
            End With
        End With
        With objWord.ActiveDocument.Shapes

            rng = .Item(2).TextFrame.TextRange
            With rng
                .Paragraphs(1).Range.InsertBefore(res(693))
                .Paragraphs(2).Range.InsertBefore(res(725) & " " & Runden & " " & res(689))
            End With


        End With
        'Bild einsetzen
        rng = objWord.ActiveDocument.Paragraphs(5).Range
        Dim BildSpeicher As String
        BildSpeicher = VB.CurDir() & "\Bild.bmp"
        ' The picture is linked and also saved with the document. It is placed at left 9.5 and top
        ' 78, size 556 by 300 points, anchored to paragraph 5.
        objWord.ActiveDocument.Shapes.AddPicture(BildSpeicher, True, True, 9.5, 78, 556, 300, rng)

        'Ende einsetzen
        With objWord.ActiveDocument.Shapes

            rng = .Item(3).TextFrame.TextRange
            With rng

                .Paragraphs(1).Range.InsertBefore(EndeDokument1)
                .Paragraphs(2).Range.InsertBefore(EndeDokument2)
            End With
        End With
        Pfadvon = SpeicherPfad
        Aktiviere_FWarteDruck(100, 100)

        If NurDruck Then
            ' Name after SaveAs includes the extension Word adds, so Tod receives the full path of
            ' the saved file.
            objWord.ActiveDocument.SaveAs(FileName:=SpeicherPfad & Wert, FileFormat:=Word.WdSaveFormat.wdFormatDocument)
            DocName = objWord.ActiveDocument.Name
            ' Only the current page is printed, once per requested copy.
            objWord.ActiveDocument.PrintOut(Range:=Word.WdPrintOutRange.wdPrintCurrentPage, Copies:=copies)
            objWord.ActiveDocument.Close()
            Tod(SpeicherPfad & DocName)

        Else
            ' The HTML copy goes into the temp folder that Closing removes.
            objWord.ActiveDocument.SaveAs(FileName:=HTML_Pfad & Wert, FileFormat:=Word.WdSaveFormat.wdFormatHTML)

            DocNameDruck = objWord.ActiveDocument.Name
            DocName = objWord.ActiveDocument.Name
            objWord.ActiveDocument.Close()
            Eröffnet = False
            If Anzeige = True Then
                WebBrowser1.Navigate(HTML_Pfad & DocName)
                FStart.TopMost = False
                FWarteDruck.Hide()
                ' Modal: the call returns only after Command1 closes the form. The wait window is
                ' hidden first so it does not stay on top.
                Me.ShowDialog()
            End If

        End If
        FWarteDruck.Hide()
        Exit Sub
' Any failure in the sequence above jumps here, after resetting the cursor and hiding the wait
' window.
fin:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        FWarteDruck.Hide()
        If Eröffnet Then
            Titel = res(569)
            ' 16 is the critical-icon message box style.
            Typ = 16
            Rck = MsgBox(Titel, Typ, "Master of Tournaments©")
        Else
            Wordexists()
        End If

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        FStart.TopMost = False
        ' Close, not Dispose: a modal window disposed in its own loop leaves (under Mono) the windows
        ' its ShowDialog disabled disabled; Closed releases the form.
        Me.Close()
    End Sub

    Private Sub FWeb_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Me.Refresh()
        Text = res(2126) & ": " & DocName
        Command2.Enabled = VB.IIf(DocNameDruck = "", False, True)
        ' In the demo version both the print and the extra button are disabled.
        Command2.Enabled = VB.IIf(DemoVers = True, False, True)
        Button1.Enabled = VB.IIf(DemoVers = True, False, True)
        Eröffnet = False
    End Sub

    Private Sub FWeb_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Ignores errors so that a missing or locked folder cannot stop the form from closing.
        ' PrüfOrdner then runs on the same path.
        On Error Resume Next
        My.Computer.FileSystem.DeleteDirectory(HTML_Pfad, FileIO.DeleteDirectoryOption.DeleteAllContents)
        PrüfOrdner(TempO & "\HTML")
    End Sub




    Private Sub FWeb_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Button1.Text = res(574)
        Command2.Text = res(307)
        Command1.Text = res(2)
        Me.Height = FormMaxHöhe() - 10
        CenterF(Me, False)
        C_Richte(Me, Command1)
        C_Richte(Me, Command2)
        C_Richte(Me, Button1)
        With WebBrowser1
            .Top = 0
            .Left = 0
            ' The browser fills the client area above the buttons, leaving a 5-pixel gap.
            .Height = Command1.Top - 5
            .Width = Me.ClientSize.Width
        End With
    End Sub

    ' Footer line of the winners document: program name and version.
    Private Function EndeDokument() As String
        EndeDokument = My.Application.Info.Title & " " & My.Application.Info.Version.ToString()
    End Function

End Class
