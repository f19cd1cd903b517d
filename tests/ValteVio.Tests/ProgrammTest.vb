Imports System.IO
Imports Xunit

' Grundlage der Tests, die das Programm so starten, wie FStart es tut: eine frische Datenbank
' DATEN/ValteVio.mdb aus ValteVio.sql im Programmordner (dem Ausgabeordner der Tests), dann
' FStart.StarteProgramm. DemoVers bleibt, wie der Start es setzt; ein Test, der die Vollversion
' braucht, setzt DemoVers = False selbst.
<Collection("Programm")>
Public MustInherit Class ProgrammTest
    Implements IDisposable

    ' Die Standardinstanz, die der Code des Programms als FStart anspricht.
    Friend Shared ReadOnly Property Programm As FStart
        Get
            Return ValteVio.My.MyProject.Forms.FStart
        End Get
    End Property

    Protected Shared ReadOnly Programmordner As String = Path.GetDirectoryName(GetType(FStart).Assembly.Location)

    Public Sub New()
        MacheDatenbank()
        Assert.True(Programm.StarteProgramm())
    End Sub

    ' Legt DATEN/ValteVio.mdb neu aus dem Schema an (über den OleDb-Stand-in).
    Public Shared Sub MacheDatenbank()
        If connection IsNot Nothing Then connection.Close()
        ChDir(Programmordner)
        Dim Db As String = Path.Combine(Programmordner, "DATEN", "ValteVio.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(Db))
        System.IO.File.WriteAllBytes(Db, New Byte() {})
        UrPfad = Programmordner & "/"
        ÖffneDB()
        Dim Zeilen = System.IO.File.ReadAllLines(Path.Combine(Programmordner, "ValteVio.sql")).Where(Function(z) Not z.TrimStart().StartsWith("--"))
        For Each Anweisung As String In String.Join(vbLf, Zeilen).Split(";"c)
            If Anweisung.Trim() <> "" Then
                command.CommandText = Anweisung
                command.ExecuteNonQuery()
            End If
        Next
        connection.Close()
    End Sub

    ' Der Platz eines Testtags, wie ihn FPLatzzuordnung in PlatzOrd.dat schreibt: 18 Löcher Par 4,
    ' Vorgabe je Loch = Lochnummer, CR 72, Slope 113, gelb, für alle.
    Friend Shared Sub SchreibeTestplatz(ByVal TNr As Short)
        Dim P As PlatzZuordnungsTyp
        Dim i As Integer
        P.Initialize()
        P.TurnierNr = TNr
        P.Name = "Testplatz"
        P.PNr = 1
        P.CR = 72
        P.Slope = 113
        P.Farbe = 3
        P.AbschlagGeschlecht = 0
        P.Geschlecht = 2
        P.Platzfolge = "1. Neun·2. Neun"
        P.Altersklassen = ""
        P.NettoKlassen = ""
        For i = 0 To 17
            P.Par(i) = 4
            P.Vor(i) = i + 1
            P.NR(i) = i + 1
            P.PPar += 4
        Next
        FileOpen(1, "PlatzOrd.dat", OpenMode.Random, , , Len(P))
        FilePut(1, P, 1)
        FileClose(1)
    End Sub

    ' Text der PDF-Seiten, die nach Beginn in der PDF-Warteschlange ankamen und Wort enthalten.
    Friend Shared Function NeuesPdf(ByVal Beginn As DateTime, ByVal Wort As String) As String
        Dim Ordner As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        For Versuch As Integer = 1 To 40
            If IO.Directory.Exists(Ordner) Then
                For Each Datei In IO.Directory.GetFiles(Ordner, "*.pdf")
                    If IO.File.GetLastWriteTime(Datei) >= Beginn Then
                        Dim Pr = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & Datei & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                        Dim Text As String = Pr.StandardOutput.ReadToEnd()
                        Pr.WaitForExit()
                        If Text.Contains(Wort) Then Return Text
                    End If
                Next
            End If
            Threading.Thread.Sleep(500)
        Next
        Return ""
    End Function

    ' Die rechte Maustaste auf eine Zeile des Gitters von F, dann der Eintrag des Kontextmenüs,
    ' das sie öffnet.
    Friend Shared Sub Rechtsklick(ByVal F As System.Windows.Forms.Form, ByVal Gitter As System.Windows.Forms.DataGridView, ByVal Zeile As Integer)
        Dim Nicht As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(System.Windows.Forms.DataGridView).GetMethod("OnCellMouseClick", Nicht).Invoke(Gitter, {New System.Windows.Forms.DataGridViewCellMouseEventArgs(1, Zeile, 5, 5, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Right, 1, 5, 5, 0))})
        Dim Menü = CType(F.GetType().GetField("Popup", Nicht).GetValue(F), System.Windows.Forms.ContextMenuStrip)
        Assert.True(Menü.Visible)
        Menü.Items(0).PerformClick()
        Menü.Close()
    End Sub

    ' Die Werte einer Spalte, alle Zeilen.
    Friend Shared Function Werte(ByVal Anweisung As String, ByVal Spalte As String) As List(Of Object)
        Dim Liste As New List(Of Object)
        command.CommandText = Anweisung
        Dim R = command.ExecuteReader()
        While R.Read()
            Liste.Add(R(Spalte))
        End While
        R.Close()
        Return Liste
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If connection IsNot Nothing Then connection.Close()
        ChDir(Programmordner)
    End Sub
End Class
