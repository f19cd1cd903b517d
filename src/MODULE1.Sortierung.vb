' Collects general helpers: selection sorts that move a parallel tag array with the sorted values,
' single-value lookups from the OleDb tables or random-access record files for the current File
' number, wrappers for the print-question and progress dialogs, and printing shims that make
' Graphics output under Mono match the .NET result. The database helpers share the module-level
' commands commandC and command, and each closes its reader before returning. Mono is detected
' once in UnterMono, and DruckFormat, DruckText and DruckMass take a separate path on it.
' Druckbereich expects to run in QueryPageSettings after the paper has been chosen.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office
Imports System.Runtime.InteropServices
Imports WORD = Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.IO.File


Partial Module MODULE1



    ''' <summary>
    ''' Selection sort over the inclusive range von..bis. Kor sets the direction: 1 sorts ascending
    ''' and -1 descending, because both sides of the comparison are multiplied by it. With Kor = 0
    ''' no comparison is true and nothing moves. When Ja = 1, Tagarray1 gets the same swaps, so each
    ''' tag stays with its value.
    ''' </summary>
    Sub Arraysort(ByRef von As Short, ByRef bis As Short, ByRef Array1() As Single, ByRef Tagarray1() As Short, ByRef Ja As Short, ByRef Kor As Short)
        Dim Temp1, Temp2 As Single
        Dim i, j, Min As Short
        For i = von To bis - 1
            Min = i
            Temp2 = Array1(i)
            For j = i + 1 To bis
                ' With Kor = -1, comparing 5 against a current 3 becomes -5 < -3, which is true,
                ' so the larger value is picked first.
                If Array1(j) * Kor < Temp2 * Kor Then
                    Min = j
                    Temp2 = Array1(j)
                End If
            Next j
            Temp1 = Array1(i)
            Array1(i) = Array1(Min)
            Array1(Min) = Temp1
            If Ja = 1 Then
                ' The Short tag passes through the Single temporary, which holds any Short value
                ' exactly.
                Temp1 = Tagarray1(i)
                Tagarray1(i) = Tagarray1(Min)
                Tagarray1(Min) = Temp1
            End If
        Next i

    End Sub
    Sub RowsNotSelected(ByRef Grid As Windows.Forms.DataGridView)
        ' Deselects every row that is currently selected instead of clearing the whole grid
        ' selection.
        For Each r As Windows.Forms.DataGridViewRow In Grid.SelectedRows
            r.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Returns the Club of pool entry NR in the current file. It returns "" when there is no row,
    ''' and the last row read wins if there are several.
    ''' </summary>
    Public Function ClubvonNr(ByRef NR As Short) As String
        ClubvonNr = ("")

        commandC.CommandText = "Select Club from Poolfile where FileNr = " & Val(File) & " and Nr = " & NR & ""
        Dim Red As OleDbDataReader
        Red = commandC.ExecuteReader
        While Red.Read
            ClubvonNr = Red.Item("Club")
        End While
        Red.Close()
        Exit Function


    End Function


    ''' <summary>
    ''' Ascending selection sort of Rang(1..Ende), with Tagarray(1..Ende) swapped in step. Index 0
    ''' is never touched.
    ''' </summary>
    Public Sub Sortiere_Integer(ByRef Ende As Short, ByRef Rang() As Short, ByRef Tagarray() As Short)

        Dim Temp1, Temp2 As Short
        Dim i, j, Min As Short
        For i = 1 To Ende - 1
            Min = i
            Temp2 = Rang(i)
            For j = i + 1 To Ende
                If Rang(j) < Temp2 Then
                    Min = j
                    Temp2 = Rang(j)
                End If
            Next j
            Temp1 = Rang(i)
            ' Temp2 already holds the minimum found, which equals Rang(Min).
            Rang(i) = Temp2
            Rang(Min) = Temp1
            Temp1 = Tagarray(i)
            Tagarray(i) = Tagarray(Min)
            Tagarray(Min) = Temp1
        Next i


    End Sub

    ''' <summary>
    ''' Ascending selection sort of Rang(1..Ende) without a tag array. The values pass through Short
    ''' temporaries, so they need to lie within the Short range.
    ''' </summary>
    Public Sub Sortiere_SpNr(ByRef Ende As Short, ByRef Rang() As Integer)

        Dim Temp1 As Short
        Dim Temp2 As Short
        Dim i As Short
        Dim j As Short
        Dim Min As Short

        For i = 1 To Ende - 1
            Min = i
            Temp2 = Rang(i)
            For j = i + 1 To Ende
                If Rang(j) < Temp2 Then
                    Min = j
                    Temp2 = Rang(j)
                End If
            Next j
            Temp1 = Rang(i)
            Rang(i) = Temp2
            Rang(Min) = Temp1
        Next i


    End Sub

    ''' <summary>
    ''' Returns the short form of age class i in the current tournament. Only the first row counts
    ''' because of Exit While, and the result is "" when there is no row.
    ''' </summary>
    Public Function Kurzform_Alter(ByRef i As Short) As String

        Kurzform_Alter = ("")

        Dim Rd As OleDbDataReader

        commandC.CommandText = "SELECT Kurzform FROM StAlter WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & "and Klasse = " & i & ""

        Rd = commandC.ExecuteReader
        While Rd.Read

            Kurzform_Alter = Rd.Item("Kurzform")
            Exit While

        End While
        Rd.Close()
        Exit Function

    End Function

    ''' <summary>
    ''' Maps F from 1 to 7 onto a colour name, in German when Sprache = "D" and in English
    ''' otherwise. Kurz selects the abbreviated names. F = 1 gives index 0, "Schwarz" or "Black". F
    ''' outside 1..7 raises an index error.
    ''' </summary>
    Public Function Schreib_Farbe(ByRef F As Short, Optional ByVal Kurz As Boolean = False) As String
        Dim D_Farbe() As String = {"Schwarz", "Weiß", "Gelb", "Blau", "Rot", "Orange", "Grün"}
        Dim GB_Farbe() As String = {"Black", "White", "Yellow", "Blue", "Red", "Orange", "Green"}
        Dim D_Kurz() As String = {"Schwa.", "Weiß", "Gelb", "Blau", "Rot", "Oran.", "Grün"}
        Dim GB_Kurz() As String = {"Black", "White", "Yel.", "Blue", "Red", "Oran.", "Green"}
        Dim Farben() As String
        If Not Kurz Then
            Farben = IIf(Sprache = "D", D_Farbe, GB_Farbe)
        Else
            Farben = IIf(Sprache = "D", D_Kurz, GB_Kurz)
        End If


        Schreib_Farbe = Farben(F - 1)
    End Function
    ''' <summary>
    ''' Removes the first "&amp;" from a menu caption. "&amp;Datei", "Da&amp;tei" and "Datei&amp;"
    ''' all give "Datei". Only the first one is removed, so "A&amp;&amp;B" becomes "A&amp;B".
    ''' </summary>
    Public Function ExUndMenu(ByVal MName As String) As String
        Dim Sl As Short
        ExUndMenu = MName
        Sl = InStr(MName, "&")
        If Sl <> 0 Then
            If Sl = 1 Then ' As allerersten Stelle
                ExUndMenu = Right(MName, Len(MName) - Sl)
            ElseIf Sl > 1 And Sl < Len(MName) Then
                ExUndMenu = Left(MName, Sl - 1) & Mid(MName, Sl + 1)
            Else
                ExUndMenu = Left(MName, Sl - 1)
            End If
        End If
    End Function


    Public Sub PrüfOrdner(ByVal StrgPathName As String)

        ' CreateDirectory leaves an existing folder as it is, and On Error Resume Next suppresses
        ' any other failure.
        On Error Resume Next
        My.Computer.FileSystem.CreateDirectory(StrgPathName)

    End Sub

    ''' <summary>
    ''' Sets the global TempO to a folder named TMO under the local application data folder and
    ''' creates it, ignoring errors.
    ''' </summary>
    Public Sub TempOrdner()

        TempO = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        AddDirSep(TempO)
        TempO = TempO & "TMO"


        On Error Resume Next


        My.Computer.FileSystem.CreateDirectory(TempO)


    End Sub

    ''' <summary>
    ''' Scans the random-access file "PlatzOrd." &amp; File record by record and returns the Name of
    ''' the first record whose TurnierNr matches. It returns "" when the file is missing or nothing
    ''' matches.
    ''' </summary>
    Public Function PlatzName(ByRef TurnierNr As Short) As String

        PlatzName = ("")

        Dim FLen As Long


        Dim PlatzS As PlatzZuordnungsTyp
        Dim Zeilen As Short

        If Exists("PlatzOrd." & File) Then

            FLen = FreeFile()
            FileOpen(FLen, "PlatzOrd." & File, OpenMode.Random, , , Len(PlatzS))

            ' The record count is the file length divided by the record size.
            For Zeilen = 1 To LOF(FLen) / Len(PlatzS)
                FileGet(FLen, PlatzS, Zeilen)
                If PlatzS.TurnierNr = TurnierNr Then
                    PlatzName = PlatzS.Name
                    Exit For
                End If
            Next

            FileClose(FLen)

        End If


    End Function


    ''' <summary>
    ''' Configures FHTMFrage, shows it modally and returns True only if the dialog sets its Tag to
    ''' "OK". Answers go back through ByRef Farbig and Exemplare and through the globals HTML and
    ''' Zeile1NichtDrucken.
    ''' </summary>
    Public Function FragNach(ByRef Erweitert As Boolean, ByRef Frm As Form, ByRef Zeile As String, ByRef Farbig As Boolean, ByRef Exemplare As Short, ByRef Zeile1 As Boolean, Optional ByVal OhneExemplare As Boolean = False, Optional ByVal DruckeNurSpieler As Boolean = False, Optional OhneHTML As Boolean = False) As Boolean


        Dim AntMe As Short
        AntMe = 0
        FHTMFrage.CheckZeile1.Visible = False
        ' Reset first so that an earlier HTML answer does not carry over when the dialog is
        ' cancelled or printing is chosen.
        HTML = False
        If OhneHTML Then
            ' Option2 is the choice that sets HTML further down, so here Option1 is forced and
            ' Option2 is locked.
            FHTMFrage.Option1.Checked = True
            FHTMFrage.Option2.Enabled = False

        Else

            FHTMFrage.Option2.Enabled = True
        End If


        ' Erweitert switches between the extended frame and the simple panel.
        If Erweitert = True Then
            FHTMFrage.Frame1.Visible = True
            FHTMFrage.Panel1.Visible = False

        Else
            FHTMFrage.Frame1.Visible = False
            FHTMFrage.Panel1.Visible = True

        End If

        ' For the start list, the team form or player-only printing, the whole-page choice is
        ' disabled and "last player" is forced on.
        If Frm.Name = "FStartliste" Or Frm.Name = "FMannschaft" Or DruckeNurSpieler Then
            FHTMFrage.OptionGanzeSeite.Enabled = False

            With FHTMFrage.OptionLetzterSpieler
                .Enabled = False
                .Checked = True
            End With
        Else
            FHTMFrage.OptionGanzeSeite.Enabled = True
            FHTMFrage.OptionLetzterSpieler.Enabled = True
        End If

        FHTMFrage.Label1.Text = Zeile
        Cursor.Current = Cursors.Default
        FHTMFrage.Exemplare.Enabled = IIf(OhneExemplare, False, True)

        ' Preset so that closing the dialog any way other than setting "OK" leaves a different
        ' Tag, and the function returns False.
        FHTMFrage.Tag = "1"
        FHTMFrage.ShowDialog()

        Frm.Refresh()
        If FHTMFrage.Tag = "OK" Then
            FragNach = True
            If FHTMFrage.Option2.Checked Then
                HTML = True
            Else
                ' Farbig changes only when printing is chosen; with HTML it keeps the caller's
                ' value.
                Farbig = FHTMFrage.OptionF.Checked
            End If
            Exemplare = FHTMFrage.Exemplare.Value
            Zeile1NichtDrucken = FHTMFrage.CheckZeile1.Checked


        Else
            FragNach = False
        End If

    End Function


    ' FilePut schreibt unter Mono Text mit einem Byte je Zeichen (Latin-1), LineInput liest UTF-8: eine so
    ' geschriebene Datei wird vor dem Lesen als Text nach UTF-8 gebracht; eine schon lesbare bleibt, wie sie ist.
    Public Sub TextAlsUtf8(ByVal Datei As String)
        ' A strict UTF-8 decode (throwOnInvalidBytes = True) is used purely as a test. If it
        ' throws, the bytes are reread as code page 28591 and rewritten by WriteAllText, which
        ' writes UTF-8 without a byte order mark.
        Dim Bytes() As Byte = System.IO.File.ReadAllBytes(Datei)
        Try
            Call New System.Text.UTF8Encoding(False, True).GetString(Bytes)
        Catch
            System.IO.File.WriteAllText(Datei, System.Text.Encoding.GetEncoding(28591).GetString(Bytes))
        End Try
    End Sub

    ' Unter Mono bleibt PageSettings.PrintableArea leer (0 × 0): dann ist es das ganze Blatt im gewählten
    ' Format, in 1/100 Zoll, hochkant gemessen (quer ist Height die lange Seite, wie FLabels Querseiten sie lesen, auch
    ' beim gedrehten Blatt aus DruckFormat). Aufruf in QueryPageSettings nach der Papierwahl.
    Public Sub Druckbereich(ByVal Seite As System.Drawing.Printing.PageSettings)
        ' Only an empty area is replaced; a real printable area from the driver stays as it is.
        If Not Seite.PrintableArea.IsEmpty Then Exit Sub
        Dim B As System.Drawing.Printing.PaperSize = Seite.PaperSize
        ' Width takes the shorter side and height the longer. For example, A4 at 827 × 1169
        ' hundredths of an inch gives 827 × 1169 whichever way round PaperSize holds it.
        Dim Bereich As New System.Drawing.RectangleF(0, 0, Math.Min(B.Width, B.Height), Math.Max(B.Width, B.Height))
        ' PrintableArea has no setter, so the private field is written through reflection. If the
        ' field does not exist, GetField returns Nothing and the call throws.
        GetType(System.Drawing.Printing.PageSettings).GetField("printableArea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Seite, Bereich)
    End Sub

    ' Hoch- oder Querformat für den ganzen Druck. Mono legt die Seite beim Druckbeginn nach DefaultPageSettings fest
    ' und gibt Landscape an CUPS weiter, das dann jede Seite nach der ersten um 90° gedreht ablegt; unter Mono ist das
    ' Querformat darum ein Blatt mit getauschter Breite und Höhe, ohne Landscape.
    Public Sub DruckFormat(ByVal Druck As System.Drawing.Printing.PrintDocument, ByVal Quer As Boolean)
        ' B is read before anything changes, so it describes the paper as it was chosen.
        Dim B As System.Drawing.Printing.PaperSize = Druck.DefaultPageSettings.PaperSize
        If Not UnterMono Then
            Druck.DefaultPageSettings.Landscape = Quer
            Exit Sub
        End If
        Druck.DefaultPageSettings.Landscape = False
        ' Swaps only when the paper's shape differs from the wanted orientation. With Quer = True,
        ' 827 × 1169 becomes 1169 × 827, and a paper that is already wider than high is kept.
        If Quer <> (B.Width > B.Height) Then Druck.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize(B.PaperName, B.Height, B.Width)
    End Sub

    ' Text auf einer Druckseite. Unter Mono (libgdiplus) setzt DrawString den Text in Geräteeinheiten, gleich welche
    ' PageUnit (Linien folgen ihr), und zeichnet die Schrift in Pixeln zu 96 dpi; beim Drucker ist die Geräteeinheit
    ' der Punkt (1/72 Zoll), die Schrift also 4/3 zu groß. Die Welttransformation gilt auch für den Text: sie setzt
    ' ihn hier an die Stelle, an der die PageUnit ihn haben will, in richtiger Größe.
    Private ReadOnly UnterMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ' Geräteeinheiten je Zoll: beim Drucker (libgdiplus kennt dort keine Fläche) Punkte, sonst Pixel.
    Private Function GeräteJeZoll(ByVal G As Graphics) As Single
        ' An empty VisibleClipBounds is taken to mean a printer under libgdiplus, which gives 72
        ' points per inch; otherwise the screen's DpiX is used.
        Return IIf(G.VisibleClipBounds.IsEmpty, 72, G.DpiX)
    End Function

    ' Einheiten der PageUnit je Zoll.
    Private Function EinheitenJeZoll(ByVal G As Graphics) As Single
        ' Document means 1/300 inch. Display counts 100 per inch on the printer and DpiX
        ' elsewhere, and Pixel and World fall back to DpiX.
        Select Case G.PageUnit
            Case GraphicsUnit.Millimeter : Return 25.4
            Case GraphicsUnit.Inch : Return 1
            Case GraphicsUnit.Point : Return 72
            Case GraphicsUnit.Document : Return 300
            Case GraphicsUnit.Display : Return IIf(G.VisibleClipBounds.IsEmpty, 100, G.DpiX)
            Case Else : Return G.DpiX
        End Select
    End Function

    Public Sub DruckText(ByVal G As Graphics, ByVal Txt As String, ByVal F As Font, ByVal B As Brush, ByVal X As Single, ByVal Y As Single, Optional ByVal Format As StringFormat = Nothing)
        ' A zero-size rectangle tells the main overload to draw at the point.
        DruckText(G, Txt, F, B, New RectangleF(X, Y, 0, 0), Format)
    End Sub

    Public Sub DruckText(ByVal G As Graphics, ByVal Txt As String, ByVal F As Font, ByVal B As Brush, ByVal P As PointF, Optional ByVal Format As StringFormat = Nothing)
        DruckText(G, Txt, F, B, New RectangleF(P.X, P.Y, 0, 0), Format)
    End Sub

    ' Ein Rahmen der Breite/Höhe 0 heißt: ohne Rahmen, ab der Ecke.
    Public Sub DruckText(ByVal G As Graphics, ByVal Txt As String, ByVal F As Font, ByVal B As Brush, ByVal Rahmen As RectangleF, Optional ByVal Format As StringFormat = Nothing)
        If Not UnterMono Then
            ' On .NET, DrawString is called directly: the point overload for a zero-size frame and
            ' the rectangle overload otherwise.
            If Rahmen.Size.IsEmpty Then G.DrawString(Txt, F, B, Rahmen.Location, Format) Else G.DrawString(Txt, F, B, Rahmen, Format)
            Exit Sub
        End If
        ' For example, on a printer with PageUnit Millimeter this is 72 / 25.4, about 2.835 points
        ' per millimetre.
        Dim Faktor As Single = GeräteJeZoll(G) / EinheitenJeZoll(G)     'Geräteeinheiten je Einheit
        ' On a printer this is 72 / 96 = 0.75, which cancels the 4/3 enlargement.
        Dim Schrift As Single = GeräteJeZoll(G) / 96                    'Schriftmaß
        Dim Welt As Drawing2D.Matrix = G.Transform
        Dim Ecke() As PointF = {Rahmen.Location}
        ' The corner is mapped through the current world transform, and the result becomes the
        ' offset of the new matrix, so the text itself is drawn at 0,0.
        Welt.TransformPoints(Ecke)
        Dim M() As Single = Welt.Elements
        ' Saving and restoring leaves the caller's transform unchanged after the call.
        Dim Zustand As Drawing2D.GraphicsState = G.Save()
        ' Keeps the world's rotation and scale, multiplied by the font factor, and moves the
        ' origin to the mapped corner.
        G.Transform = New Drawing2D.Matrix(M(0) * Schrift, M(1) * Schrift, M(2) * Schrift, M(3) * Schrift, Ecke(0).X, Ecke(0).Y)
        If Rahmen.Size.IsEmpty Then
            G.DrawString(Txt, F, B, 0, 0, Format)
        Else
            ' Converts the frame from page units into units of the scaled matrix. For example, a
            ' 10 mm width on a printer becomes 10 × 2.835 / 0.75, about 37.8.
            G.DrawString(Txt, F, B, New RectangleF(0, 0, Rahmen.Width * Faktor / Schrift, Rahmen.Height * Faktor / Schrift), Format)
        End If
        G.Restore(Zustand)
    End Sub

    ' Unter Mono kommt ein MouseUp, dessen X links vom Steuerelement liegt (negativ), mit Y = -1 an: die Stelle des
    ' Loslassens kommt aus dem Mauszeiger selbst, in Koordinaten von C.
    Public Function MausBeimLoslassen(ByVal C As Control, ByVal e As MouseEventArgs) As MouseEventArgs
        ' The coordinates in e are ignored; the cursor position at call time is converted into C's
        ' client coordinates. Button, Clicks and Delta are kept from e.
        Dim P As Point = C.PointToClient(Control.MousePosition)
        Return New MouseEventArgs(e.Button, e.Clicks, P.X, P.Y, e.Delta)
    End Function

    ' MeasureString in der PageUnit: Mono misst in Pixeln zu 96 dpi, gleich welche PageUnit.
    Public Function DruckMass(ByVal G As Graphics, ByVal Txt As String, ByVal F As Font) As SizeF
        DruckMass = G.MeasureString(Txt, F)
        ' Converts from 96 dpi pixels into the PageUnit. With Millimeter, a width of 96 becomes
        ' 25.4.
        If UnterMono Then DruckMass = New SizeF(DruckMass.Width * EinheitenJeZoll(G) / 96, DruckMass.Height * EinheitenJeZoll(G) / 96)
    End Function

    Public Sub Aktiviere_FWarteHTML(ByRef Gerade As Short, ByRef Alle As Short)

        On Error Resume Next


        With FWarteHTML
            ' Gerade as a percentage of Alle; for example, 3 of 4 gives 75. On Error Resume Next
            ' swallows a zero Alle or a value above the bar's maximum.
            .ProgressBar1.Value = Gerade / Alle * 100
            .Label1.Refresh()
        End With
        FWarteHTML.Show()

    End Sub
    Public Sub Aktiviere_FWarteDruck(ByVal Gerade As Short, ByRef Alle As Short)

        On Error Resume Next
        ' Clamping keeps the bar at 100 at most. Gerade is ByVal, so the caller's counter stays
        ' unchanged.
        If Gerade > Alle Then Gerade = Alle
        With FWarteDruck
            .ProgressBar1.Value = Gerade / Alle * 100
            .Label1.Refresh()
            .Label2.Refresh()
        End With
        FWarteDruck.Show()

    End Sub

    Public Sub Aktiviere_FWarte(ByRef Gerade As Short, ByRef Alle As Short)

        'Alle ist Maximum, Gerade der Zustand
        On Error Resume Next
        With FWarte
            ' The range is set here each time because the value is always written as a percentage.
            .ProgressBar1.Maximum = 100
            .ProgressBar1.Minimum = 0

            .ProgressBar1.Value = Gerade / Alle * 100
            .Label1.Refresh()
        End With
        FWarte.Show()

    End Sub

    ''' <summary>
    ''' Rewrites TeamFile.dat without every team that has SpNr in any of its four player slots (0 to
    ''' 3). The remaining records go to Kopie.dat, which then replaces TeamFile.dat, and the teams
    ''' are stored again through Dateienmanager.
    ''' </summary>
    Public Sub LoeschTeam(ByRef TNr As Short, ByVal SpNr As Integer)

        Dim Num, Num2, i, Zeilen As Integer
        Dim Neu As Short
        Dim Dm As New Dateienmanager

        Dim Team1 As TeamNeutyp
        Dim nix As Boolean
        Num = FreeFile()

        Tod("Kopie.dat")


        FileOpen(Num, "TeamFile.dat", OpenMode.Random, , , Len(Team1))
        Num2 = FreeFile()
        FileOpen(Num2, "Kopie.dat", OpenMode.Random, , , Len(Team1))
        For Zeilen = 1 To LOF(Num) / Len(Team1)
            FileGet(Num, Team1, Zeilen)

            nix = False

            For i = 0 To 3
                If SpNr = Team1.SpNr(i) Then nix = True
            Next i

            If nix = False Then
                ' Neu starts at 0 and is both the count of kept teams and their new record number,
                ' so the kept records are renumbered from 1 without gaps.
                Neu = Neu + 1
                FilePut(Num2, Team1, Neu)
            End If
        Next Zeilen


        FileClose(Num)
        FileClose(Num2)

        Tod("TeamFile.dat")


        ' When no team remains, the copy is not renamed, so no TeamFile.dat is left behind.
        If Neu > 0 Then
            Rename("Kopie.dat", "TeamFile.dat")
        Else
            Tod("Kopie.dat")
        End If

        Dm.Speicher_Team()


    End Sub


    ''' <summary>
    ''' Drops the table named Datei and ignores any error, for example when the table does not
    ''' exist.
    ''' </summary>
    Public Sub Kille_Trash(ByVal Datei As String)
        command.CommandText = "DROP TABLE " & Datei & ""
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Caps Hcp at MaxHandi when MaxHandi is positive; 0 or less means no cap. For example, Hcp 30
    ''' with MaxHandi 28 gives 28.
    ''' </summary>
    Public Function TurnierHandisMax(ByVal Hcp As Single, ByRef MaxHandi As Single) As Single

        Hcp = Hcp
        If MaxHandi > 0 Then

            TurnierHandisMax = IIf(Hcp > MaxHandi, MaxHandi, Hcp)

        Else
            TurnierHandisMax = Hcp
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' For a pairs team, takes the players with SpNr &gt; 0 and Hcp &gt; -100 and works in tenths
    ''' as whole numbers. If their sum exceeds AddHandiMax, the excess is taken off each handicap in
    ''' proportion to its size, and the results are written back into Hcp by player number.
    ''' </summary>
    Public Sub ViererAddHandiMax(ByRef SpNr() As Short, ByRef Hcp() As Single, ByVal AddHandiMax As Short)
        Dim i, j, Summe2, Abgabe, Kor As Short
        Dim a As Integer
        ' Hcp2 and VSumme are both Integer, since they share the As clause.
        Dim Hcp2(), VSumme As Integer
        Dim Sp() As Short

        Kor = -1

        If AddHandiMax > 0 Then

            For i = 0 To UBound(SpNr, 1)
                If SpNr(i) > 0 And Hcp(i) > -100 Then
                    Kor = Kor + 1
                    ReDim Preserve Sp(Kor)
                    ReDim Preserve Hcp2(Kor)
                    Sp(Kor) = SpNr(i)
                    ' Tenths keep one decimal as a whole number; for example, 12.4 becomes 124.
                    Hcp2(Kor) = Hcp(i) * 10
                    VSumme = VSumme + Hcp2(Kor)

                End If

            Next i

            ' For example, 20.0 and 15.0 with AddHandiMax 30 give VSumme 350, which is above 300,
            ' so Summe2 is 50.
            If VSumme > AddHandiMax * 10 Then

                Summe2 = VSumme - AddHandiMax * 10
                'Er spielt viel zu gut
                'Jetzt muß die Verbesserung aufgeteilt werden

                SortiereintegerH(0, Kor, Hcp2, Sp, -1)


                'i = Zähler
                'hcp2(0) = Maximum


                For i = 0 To Kor - 1
                    ' With the numbers above, the first share is 200 / 350 × 50, about 28.6,
                    ' before cintKor turns it into a whole number.
                    a = cintKor(Hcp2(i) / VSumme * Summe2)  ' Hcp2(0) ist Maximum, Summe = oberer Hcp-Wert
                    ' Stored back into the Integer array, so the new handicap is a whole number.
                    Hcp2(i) = (Hcp2(i) - a) / 10
                    Abgabe = Abgabe + a

                Next i

                ' The last player takes the rest of the reduction, so the shares always add up to
                ' exactly Summe2.
                Hcp2(Kor) = ((Hcp2(Kor) - (Summe2 - Abgabe)) / 10)


                '        ‚ b) berechnetes Feld Hcp2() auffüllen mit neuem

                For i = 0 To UBound(SpNr, 1)
                    For j = 0 To UBound(SpNr, 1)
                        On Error Resume Next
                        ' Matching is by player number, because the order of Sp differs from SpNr
                        ' after sorting.
                        If SpNr(i) = Sp(j) Then
                            Hcp(i) = Hcp2(j)

                        End If

                    Next j
                Next i


            End If

        End If

    End Sub


    ''' <summary>
    ''' Reads Stamm as the result, along with Geschlecht, Pro and XAlter, either from the current
    ''' tournament's Namelist, where Nr is compared as text, or from the Poolfile. With no row, it
    ''' returns 0 and the ByRef values stay unchanged; with several rows, the last one wins.
    ''' </summary>
    Public Function HcpVonNr(ByRef NR As Short, ByRef Geschlecht As Short, Optional ByRef Pro As Boolean = False, Optional ByRef Alter As Short = 0, Optional ByRef AusTurnier As Boolean = False) As Single


        If AusTurnier Then
            commandC.CommandText = "Select * from Namelist where FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & " and Nr = '" & NR & "'"
        Else
            commandC.CommandText = "Select * from Poolfile where FileNr = " & Val(File) & " and Nr = " & NR & ""
        End If


        Dim Red As OleDbDataReader
        Red = commandC.ExecuteReader
        While Red.Read
            HcpVonNr = Red.Item("Stamm")
            Geschlecht = Red.Item("Geschlecht")
            Pro = Red.Item("Pro")
            Alter = Red.Item("XAlter")
        End While

        Red.Close()


        Exit Function

    End Function

    ''' <summary>
    ''' Fills RangPkt(1..18) from columns RG_0 to RG_17 of the TurnierDat row for the current file,
    ''' so RangPkt needs an upper bound of at least 18.
    ''' </summary>
    Public Sub ErzeugeRangPkt(ByRef RangPkt() As Short)
        Dim i As Short


        command.CommandText = "Select * from TurnierDat WHERE FileNr = " & Val(File) & ""

        dataReader = command.ExecuteReader
        While dataReader.Read()
            For i = 0 To 17
                RangPkt(i + 1) = dataReader("RG_" & i.ToString())
            Next
        End While
        dataReader.Close()


    End Sub


    ''' <summary>
    ''' Lists the rounds of the date file in date order: DatumSatz(1..n) receives the record numbers
    ''' of the used rounds, sorted by the text from DatumZeit. Records dated "00.00.00" are skipped.
    ''' </summary>
    Public Sub Turnierreihenfolge(ByRef DatumFile As String, ByRef DatumSatz() As Short, Optional ByVal selectedRounds() As Integer = Nothing)
        Dim DatumSeite() As String
        Dim DatumNr() As Short
        Dim Zeilen, TageZahl, Kor As Short
        Dim Num As Integer
        Dim k As Integer

        Dim datumsatz1 As DatumTyp
        Dim Rundenanzahl As Short = 0

        ' The record count sizes the local arrays; DatumSatz has to be at least this large
        ' already.
        TageZahl = FileLen(DatumFile) / Len(datumsatz1)
        ReDim DatumSeite(TageZahl)

        ReDim DatumNr(TageZahl)

        Num = FreeFile()

        FileOpen(Num, DatumFile, OpenMode.Random, , , Len(datumsatz1))

        For Zeilen = 1 To LOF(Num) / Len(datumsatz1)
            FileGet(Num, datumsatz1, Zeilen)

            If datumsatz1.Datum <> "00.00.00" Then
                Dim addit = True

                If selectedRounds IsNot Nothing Then
                    ' selectedRounds is read from index 1. An array with only index 0 means no
                    ' filter, just like Nothing.
                    If UBound(selectedRounds) > 0 Then
                        addit = False
                        For k = 1 To UBound(selectedRounds)
                            If datumsatz1.TurnierNr = selectedRounds(k) Then
                                addit = True
                                Exit For
                            End If
                        Next
                    End If
                End If

                If addit Then
                    Kor = Kor + 1
                    DatumSeite(Kor) = DatumZeit(datumsatz1.DatumUhrzeit)
                    DatumSatz(Kor) = Zeilen
                    Rundenanzahl = Rundenanzahl + 1
                End If
            End If
        Next Zeilen

        FileClose(Num)

        ' Rundenanzahl equals the final Kor, so exactly the filled entries are sorted.
        SortiereDatum(1, Rundenanzahl, DatumSeite, DatumSatz)

        'Erste Runde als erstes
    End Sub


    ''' <summary>
    ''' Ascending selection sort of Array1(von..bis), using VB string comparison, with Tagarray1
    ''' swapped in step.
    ''' </summary>
    Public Sub SortiereDatum(ByRef von As Short, ByRef bis As Short, ByRef Array1() As String, ByRef Tagarray1() As Short)
        Dim Temp1 As String
        Dim TempI As Short
        Dim i, j, Min As Short
        Dim Temp2 As String

        For i = von To bis - 1
            Min = i
            Temp2 = Array1(i)
            For j = i + 1 To bis
                If Array1(j) < Temp2 Then
                    Min = j
                    Temp2 = Array1(j)
                End If
            Next j
            Temp1 = Array1(i)
            Array1(i) = Array1(Min)
            Array1(Min) = Temp1

            TempI = Tagarray1(i)
            Tagarray1(i) = Tagarray1(Min)
            Tagarray1(Min) = TempI
        Next i

    End Sub

    ''' <summary>
    ''' Status 1 and 2 return -Sp(2) and -Sp(3). Stichgruppe is never assigned and is 0, so Status 0
    ''' takes the game-type branch. Any other status or type, or Sp(0) ≤ 0, returns 0.
    ''' </summary>
    Public Function PktBruttospiel(ByRef SpArt As String, ByRef PPar As Short, ByRef Sp() As Short, ByRef Status As Short, ByRef GesBrutto As Short, ByRef GesPktBrutto As Short, ByRef _9LochTurnier As Boolean) As Short


        Dim Par, Kz, Stichgruppe As Short

        Par = PPar

        ' Kz is 36, or 18 for a 9-hole tournament.
        Kz = IIf(_9LochTurnier, 18, 36)
        ' Kz="Konstante" 


        PktBruttospiel = 0

        Select Case Status
            Case 1
                PktBruttospiel = -Sp(2)

            Case 2
                PktBruttospiel = -Sp(3)

            Case Stichgruppe


                Select Case SpArt
                    Case Is = "Z"

                        If Sp(0) > 0 Then
                            If GesBrutto < Par + Sp(0) Then
                                ' For example, Par 72, Sp(0) = 5 and GesBrutto 74 give 3.
                                PktBruttospiel = Par + Sp(0) - GesBrutto

                            End If
                        End If

                        Exit Function
                    Case Is = "S"

                        If Sp(0) > 0 Then
                            If GesPktBrutto > Kz - Sp(0) Then
                                ' For example, Kz 36, Sp(0) = 4 and 34 points give 34 − 32 = 2.
                                PktBruttospiel = GesPktBrutto - (Kz - Sp(0))

                            End If
                        End If

                        Exit Function
                    Case Is = "P"

                        If Sp(0) > 0 Then
                            If GesPktBrutto > -Sp(0) Then
                                ' For example, Sp(0) = 3 and GesPktBrutto −1 give 2.
                                PktBruttospiel = Sp(0) + GesPktBrutto
                            End If
                        End If

                        Exit Function
                End Select
        End Select


    End Function

End Module
