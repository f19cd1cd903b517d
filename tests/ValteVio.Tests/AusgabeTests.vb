Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Ausgabe einer Liste über FragNach (FHTMFrage): Drucker (PDF-Warteschlange) oder HTML (Word-Stand-in,
' FWeb). Die Liste ist die Paarungsliste des Lochspiels: FLochMannschaft.Command9_Click.
Public Class AusgabeTests
    Inherits ProgrammTest

    ''' <summary>
    ''' Four players make two pairings: Paarungen puts even indices in GridStart (Heim) and odd
    ''' indices in GridStartB (Gast). The HTML test asserts that all four names appear in the
    ''' written page.
    ''' </summary>
    Private ReadOnly Namen As String() = {"Albers", "Brandt", "Claasen", "Dietz"}
    ''' <summary>
    ''' Antworte fills this list with the text of every message box it closes. It is an instance
    ''' field, so each test starts with an empty list.
    ''' </summary>
    Private Meldungen As New List(Of String)

    ' Ein Lochspieltag mit zwei Paarungen: Datum.dat und die Startlisten beider Mannschaften.
    Private Function Paarungen() As FLochMannschaft
        ' Record 1 of Datum.dat describes the match day. Turnierart 1 and Teilnehmer 1 are the
        ' values this list is built for.
        Dim Tag As New DatumTyp
        Tag.Initialize()
        Tag.Turnier = "Vereinsmatch"
        Tag.Turnierart = 1
        Tag.Teilnehmer = 1
        Tag.Datum = Format(Now, DatumRück)
        ' In Random mode the record length passed here must equal Len(Tag), or FilePut writes a
        ' misaligned record.
        FileOpen(1, "Datum.dat", OpenMode.Random, , , Len(Tag))
        FilePut(1, Tag, 1)
        FileClose(1)
        ' This is the default form instance from My.Forms, which is the same object that Drucke
        ' invokes Command9_Click on.
        Dim F = ValteVio.My.MyProject.Forms.FLochMannschaft
        ' Both grids get 13 columns, and only the first five are named. The rows added below hold
        ' 11 values each, so the last two cells stay empty.
        For Each G In {F.GridStart, F.GridStartB}
            G.ColumnCount = 13
            For i = 0 To 4
                G.Columns(i).Name = {"Nr", "Name", "StV", "SpV", "TSpV"}(i)
            Next
        Next
        F.T_MannschaftA.Text = "Heim"
        F.T_MannschaftB.Text = "Gast"
        For Paar = 0 To 1
            ' Paar 0 pairs Albers (Heim, Nr 1) with Brandt (Gast, Nr 1), and Paar 1 pairs Claasen
            ' with Dietz.
            F.GridStart.Rows.Add(New Object() {Paar + 1, Namen(Paar * 2), "12,4", "13", "6", "", "", "", "", "1", "0"})
            F.GridStartB.Rows.Add(New Object() {Paar + 1, Namen(Paar * 2 + 1), "20,1", "22", "0", "", "", "", "", "1", "0"})
        Next
        Return F
    End Function

    ' Beantwortet die modalen Dialoge: FHTMFrage (Drucker oder HTML), in FWeb "Speichern unter"
    ' nach Ziel, und schließt Meldungen und zuletzt FWeb.
    Private Function Antworte(ByVal HTML As Boolean, ByVal Ziel As String, ByVal Geschrieben As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing while the modal dialogs
        ' opened inside Command9_Click pump messages. This is how the dialogs get answered while
        ' Drucke is still blocked.
        Dim T As New Timer With {.Interval = 200}
        ' Gespeichert makes the HTML files in TempO/HTML get copied only once, before the save
        ' dialog is opened.
        Dim Gespeichert As Boolean = False
        AddHandler T.Tick, Sub()
                               Dim Frage = ValteVio.My.MyProject.Forms.FHTMFrage
                               If Frage.Visible Then
                                   Frage.Option2.Checked = HTML
                                   Frage.Option1.Checked = Not HTML
                                   Frage.CommandOK.PerformClick()
                               End If
                               For Each Fm As Form In Application.OpenForms
                                   ' Each tick closes at most one message box and then returns,
                                   ' reading its text from the non-public field msgbox_text.
                                   If Fm.Visible AndAlso Fm.GetType().Name = "MessageBoxForm" Then
                                       Meldungen.Add(CStr(Fm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Fm)))
                                       Fm.Close()
                                       Exit Sub
                                   End If
                               Next
                               For Each Fm As Form In Application.OpenForms
                                   If TypeOf Fm Is FWeb AndAlso Fm.Visible Then
                                       Dim Web = DirectCast(Fm, FWeb)
                                       Dim Dialog = Web.SaveFileDialog1
                                       ' FileDialog keeps its window in the non-public field
                                       ' "form", and that window is visible only while "Speichern
                                       ' unter" is open.
                                       Dim Fenster = CType(GetType(FileDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), Form)
                                       If Fenster IsNot Nothing AndAlso Fenster.Visible Then
                                           CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ComboBox).Text = Ziel
                                           Dim OK = CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), Button)
                                           ' BeginInvoke queues the click so it runs after this
                                           ' tick returns, instead of blocking inside the handler.
                                           Fenster.BeginInvoke(New MethodInvoker(AddressOf OK.PerformClick))
                                       ElseIf Not Gespeichert Then
                                           Gespeichert = True
                                           ' The page is read before saving so the test can later
                                           ' compare it with the saved file Ziel.
                                           For Each Datei In Directory.GetFiles(TempO.Replace("\", "/") & "/HTML", "*.htm")
                                               Geschrieben.Add(System.IO.File.ReadAllText(Datei))
                                           Next
                                           Web.BeginInvoke(New MethodInvoker(AddressOf Web.Button1.PerformClick))
                                       ElseIf System.IO.File.Exists(Ziel) Then
                                           Web.BeginInvoke(New MethodInvoker(AddressOf Web.Close))
                                       End If
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    Private Shared Sub Drucke(ByVal F As FLochMannschaft)
        ' Command9_Click is non-public and is reached through reflection with F.Command9 as the
        ' sender. The call returns only after every dialog has been answered.
        F.GetType().GetMethod("Command9_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, New Object() {F.Command9, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Paarungen_als_HTML_in_FWeb_und_gespeichert()
        DemoVers = False
        Dim F = Paarungen()
        ' A GUID in the file name keeps Ziel unique, so a file left over from an earlier run
        ' cannot satisfy the File.Exists check.
        Dim Ziel As String = Path.Combine(Path.GetTempPath(), "Paarungen-" & Guid.NewGuid().ToString("N") & ".htm")
        Dim Geschrieben As New List(Of String)
        Dim T = Antworte(True, Ziel, Geschrieben)
        Drucke(F)
        T.Stop()
        Assert.Single(Geschrieben)
        For Each Name In Namen
            Assert.Contains(Name, Geschrieben(0))
        Next
        ' The saved file must match the page that FWeb showed, character for character.
        Assert.Equal(Geschrieben(0), System.IO.File.ReadAllText(Ziel))
        Assert.Equal({res("908")}, Meldungen)
        System.IO.File.Delete(Ziel)
    End Sub

    <Fact>
    Public Sub Paarungen_drucken()
        DemoVers = False
        Dim F = Paarungen()
        Dim Seiten As Integer = 0
        AddHandler F.PD_Druck.PrintPage, Sub(s, e) Seiten += 1
        ' Geschrieben is Nothing here because the tick only touches it in the FWeb branch, which
        ' this printer path is expected not to reach.
        Dim T = Antworte(False, "", Nothing)
        Drucke(F)
        T.Stop()
        Assert.True(PrinterTrue)
        Assert.Empty(Meldungen)
        Assert.Equal(1, Seiten)
        ' StandardPrintController prints without a preview or progress window.
        Assert.IsType(Of Drawing.Printing.StandardPrintController)(F.PD_Druck.PrintController)
    End Sub
End Class
