' Upgrades the database to versions 5500 and 5600, and draws printed page headers and text rows
' onto the graphics of a PrintPageEventArgs. Each upgrade reads AnzeigeDat.Version and returns
' early with success if any row already holds the target. Otherwise it calls ErneuereDB, applies
' its change and writes the new version number. The header routines draw an optional logo with the
' owner or team name, then title lines taken from a '#'-separated string or read from Ü.txt.
' Ueberschrift shortens its lines with MaxT and places them with DZeile on rows of height TxtB,
' while Ueberschrift1 and Ueberschrift2 report through ErsteZeile where their header ends.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports System
Partial Class Bagger

    ''' <summary>
    ''' Erfolg becomes True when the database is already at 5500 or later, or once the update has
    ''' run; any runtime error jumps to Fehler and leaves it False.
    ''' </summary>
    Public Sub Bagger5500(ByRef Erfolg As Boolean)
        On Error GoTo Fehler

        Erfolg = False
        ' A single row with Version of 5500 or more counts as already upgraded. The reader is
        ' closed before leaving because command is reused for the statements below.
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader()
        While dataReader.Read()
            Dim Version As Short = CShort(dataReader("Version"))
            If Version >= 5500 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If
        End While

        dataReader.Close()

        'Datenbank erneuern
        Call ErneuereDB()

        ' Every row with a positive Version is stamped 5500, which is the same set of rows the
        ' check above reads.
        command.CommandText = "UPDATE AnzeigeDat set Version = 5500 WHERE Version > 0"
        command.ExecuteNonQuery()
        Erfolg = True
        Exit Sub
' Errors end the method here with Erfolg still False.
Fehler:
10:
    End Sub
    ''' <summary>
    ''' Uses the same version check as Bagger5500 but for 5600. There is no error handler, so an
    ''' exception reaches the caller with Erfolg still False.
    ''' </summary>
    Public Sub Bagger5600(ByRef Erfolg As Boolean)
        'Version 5600
        Erfolg = False
        command.CommandText = "SELECT Version FROM AnzeigeDat WHERE Version > 0"
        dataReader = command.ExecuteReader()
        While dataReader.Read()
            Dim Version As Short = CShort(dataReader("Version"))
            If Version >= 5600 Then
                Erfolg = True
                dataReader.Close()
                Exit Sub
            End If
        End While

        dataReader.Close()

        'Datenbank erneuern
        Call ErneuereDB()

        ' Adds the AK column to Jahr, then sets it to 0 for the Jahr rows of each FileNr listed in
        ' TurnierDat.
        command.CommandText = "Alter TABLE Jahr ADD AK int"
        command.ExecuteNonQuery()
        command.CommandText = "SELECT FileNr FROM TurnierDat"
        dataReader = command.ExecuteReader
        While dataReader.Read
            ' commandC runs the updates because command's reader is still open while this loop
            ' reads; ErneuereDB is called after each update.
            Dim FileNr As Integer = CInt(dataReader("FileNr"))
            'Turnierdaten lesen
            commandC.CommandText = "UPDATE Jahr set AK = 0 WHERE FileNr = " & CStr(FileNr) & ""
            commandC.ExecuteNonQuery()
            Call ErneuereDB()
        End While
        dataReader.Close()
        ' The version is written last, only after the loop over all tournaments has finished.
        command.CommandText = "UPDATE AnzeigeDat set Version = 5600 WHERE Version > 0"
        command.ExecuteNonQuery()

        Erfolg = True
    End Sub
    ''' <summary>
    ''' Draws a full page header: the owner line with an optional logo, the title, an optional tee
    ''' number, the '#'-terminated subtitle lines and, if GanzeSeite is set, the page number.
    ''' </summary>
    Public Sub Ueberschrift(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal TxtL As Single, ByVal TxtB As Single, ByRef Titel1 As String, ByRef SO As String, ByRef GanzeSeite As Boolean, ByRef Buchstabenzahl As Single, ByRef Seite As Short, ByRef Titelja As Boolean, ByRef Titel As String, Optional ByRef Fett As Boolean = False, Optional ByRef SRechts As Boolean = False, Optional ByVal Tee As Short = 0)
        Dim i, Position, Position1, j As Short
        Dim Bild As Image
        Dim bildDateiPfad As String
        Dim FontU As Font
        Dim Synchron As SolidBrush
        Dim Abstand As Single = 2
        Dim Y2, X1, Y1 As Single
        Dim gib1LinieStärke, gib2LinieStärke As Pen
        Dim z As String
        Dim ErsteZeile As Boolean
        Dim Vorzeile, vorvorZeile As String
        Dim FontP, FontT, FontSetz, FontF As Font
        Dim TxtGr As SizeF
        Dim Fels(10) As String
        FontP = New Font("Arial", 11)
        FontT = New Font("Arial", 11, FontStyle.Bold)
        FontSetz = New Font("Arial", 20, FontStyle.Bold)
        TxtGr = New SizeF
        Dim Bildja As Boolean
        gib1LinieStärke = New Pen(Color.Black, 0.1)
        gib2LinieStärke = New Pen(Color.Black, 0.3)

        Synchron = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(175, 175, 175)))
        FontF = New Font("Arial", 16)
        X1 = 5
        Y2 = ev.MarginBounds.Top
        Cursor.Current = Cursors.WaitCursor

        ' When Titelja is False, Titel1 is joined to the tournament name with " - ".
        If Titelja = True Then
            z = Titel
        Else
            'Turniername verwenden wenn kein Titel übergeben worden ist
            z = Titel1 & " - " & TurnierName()
        End If
        'Eigenes Logo vor den Vereinsnamen drucken
        If Zeile1NichtDrucken = False Then
            ' A logo is used only when LogoDatei reports True for both checks 4 and 1;
            ' LogoDatei(3, ...) then fills in the image path.
            If LogoDatei(4, "") = True And LogoDatei(1, "") = True Then Bildja = True
            If Bildja = True Then
                LogoDatei(3, bildDateiPfad)
                Bild = Image.FromFile(bildDateiPfad)
                TxtGr = DruckMass(ev.Graphics, "B", FontF)
                Y1 = TxtGr.Height + X1
                ' The logo is scaled to the height of a 16 pt "B" plus 5 while keeping its aspect
                ' ratio. For example, a letter 25 units high gives height 30, so a 200×100 image
                ' becomes 60 wide.
                Dim bbreit As Single = Bild.Size.Width * Y1 / Bild.Size.Height
                Dim brect As New RectangleF(ev.MarginBounds.Left + 0.5 * TxtL, Y2 - X1 - 1, bbreit, Y1)
                ev.Graphics.DrawImage(Bild, brect)
                Bild.Dispose()
                ' Y1 is reused as a 2-unit gap between logo and name; beside a logo the name is 16
                ' pt, without one it is 20 pt bold.
                Y1 = 2
                DruckText(ev.Graphics, Eigner, FontF, Brushes.Black, New PointF(ev.MarginBounds.Left + bbreit + Y1, Y2))
            Else
                DruckText(ev.Graphics, Eigner, FontSetz, Brushes.Black, New PointF(ev.MarginBounds.Left, ev.MarginBounds.Top))
            End If
        End If

        ' The title goes one 20 pt line height below the top margin.
        DruckText(ev.Graphics, z, FontSetz, Brushes.Black, New PointF(ev.MarginBounds.Left, ev.MarginBounds.Top + FontSetz.GetHeight(ev.Graphics) * 1))

        'Tee ggf. mit ausgeben
        If Tee > 0 Then
            ' The tee label is right-aligned so that it ends Buchstabenzahl × TxtL from the left
            ' margin, 1.4 line heights down.
            vorvorZeile = "Tee " & Tee.ToString
            TxtGr = DruckMass(ev.Graphics, vorvorZeile, FontSetz)

            DruckText(ev.Graphics, vorvorZeile, FontSetz, Brushes.Black, New PointF(ev.MarginBounds.Left + Buchstabenzahl * TxtL - TxtGr.Width, ev.MarginBounds.Top + FontSetz.GetHeight(ev.Graphics) * 1.4))
        End If
        ' Splits SO at each '#'; every piece keeps its closing '#', and text after the last '#' is
        ' dropped. For example, "A#B#C" gives Fels(1)="A#", Fels(2)="B#" and i=2. Fels has room
        ' for pieces 1 to 10.
        Position = 1
        Do
            Position1 = InStr(Position, SO, "#")
            If Position1 = 0 Then Exit Do
            i = i + 1
            Fels(i) = Mid(SO, Position, Position1 - Position + 1)
            Position = Position1 + 1
        Loop

        ' Piece j goes to row j+3, and only the first piece is bold. MaxT first shortens it to
        ' Buchstabenzahl-2 columns measured at 11 pt, then DZeile prints it from column 1.
        For j = 1 To i
            Abstand = j + 3
            If j = 1 Then
                FontU = FontT
                ErsteZeile = True
            Else
                FontU = FontP
                ErsteZeile = False
            End If
            Vorzeile = MaxT(ev, TxtL, 11, Buchstabenzahl - 2, Fels(j), ErsteZeile) & "#"
            Call DZeile(ev, TxtL, TxtB, Abstand, Vorzeile, "1,", "Links", ErsteZeile)
        Next j

        'auf der zweiten Zeile die Seitenzahl setzen
        If GanzeSeite = True Then
            ' The page number is res("331") followed by Seite and sits on row 2+i. It is
            ' right-aligned at column Buchstabenzahl when SRechts is set, otherwise it starts at
            ' column 1.
            Dim SeiteNr As String = res("331") & Seite
            If SRechts Then
                Call DZeile(ev, TxtL, TxtB, 2 + i, SeiteNr & "#", Buchstabenzahl & ",", "Rechts")
            Else
                Call DZeile(ev, TxtL, TxtB, 2 + i, SeiteNr & "#", "1,", "Links")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the owner or team name with an optional logo, then '#'-separated header lines in
    ''' decreasing font sizes. ErsteZeile returns the top of the last line in units of TxtB.
    ''' </summary>
    Public Sub Ueberschrift1(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal TxtL As Single, ByVal TxtB As Single, ByRef SO As String, ByRef Buchstabenzahl As Single, ByRef ErsteZeile As Single, Optional ByVal Mannschaft As String = "", Optional ByVal ersteLiniefett As Boolean = False, Optional ByVal OhneBild As Boolean = False)
        Dim i, j As Short
        Dim Bild As Image
        Dim bildDateiPfad As String
        Dim Vorzeile As String
        Dim FontU As Font
        Dim bbreit As Single
        Dim LogoAbstand As Single
        Dim Y2, X1, Y1 As Single
        Dim FontP, FontT, FontUeber, FontZZ, FontZag, FontZag2, FontZag3 As Font
        Dim TxtGr As SizeF
        Dim Buchstabenzahl1, Trennung1 As Short
        Dim Fels(10) As String
        FontP = New Font("Arial", 10)
        FontT = New Font("Arial", 12, FontStyle.Bold)
        FontUeber = New Font("Arial", 20, FontStyle.Bold)
        FontZZ = New Font("Arial", 18)
        FontZag = New Font("Arial", 16)
        FontZag2 = New Font("Arial", 18, FontStyle.Bold)
        FontZag3 = New Font("Arial", 18, FontStyle.Underline)
        TxtGr = New SizeF
        Dim ErsterDurchlauf As Boolean
        Dim Bildja As Boolean

        ErsterDurchlauf = True

        X1 = 5
        Y2 = ev.MarginBounds.Top
        Cursor.Current = Cursors.WaitCursor
        ' OhneBild suppresses the logo; bbreit and LogoAbstand then stay 0, so the name starts at
        ' the left margin.
        If OhneBild = False Then
            If LogoDatei(4, "") = True And LogoDatei(1, "") = True Then Bildja = True
        End If

        'Eigenes Logo vor den Vereinsnamen drucken
        If Bildja Then
            LogoDatei(3, bildDateiPfad)
            Bild = Image.FromFile(bildDateiPfad)
            TxtGr = DruckMass(ev.Graphics, "B", FontZag)
            Y1 = TxtGr.Height + X1
            bbreit = Bild.Size.Width * Y1 / Bild.Size.Height
            Dim brect As New RectangleF(ev.MarginBounds.Left + 0.5 * TxtL, Y2 - X1 - 1, bbreit, Y1)
            ev.Graphics.DrawImage(Bild, brect)
            Bild.Dispose()
            LogoAbstand = 2
        End If
        ' Bildda is never set True, so the check before the name always passes and the name is
        ' drawn whenever Zeile1NichtDrucken is False.
        Dim Bildda As Boolean = False

        If Zeile1NichtDrucken = False Then
            ' A non-empty Mannschaft replaces Eigner as the first line.
            If Mannschaft = "" Then
                Vorzeile = Eigner
            Else
                Vorzeile = Mannschaft
            End If
            If Not (Bildja And Bildda) Then
                DruckText(ev.Graphics, Vorzeile, FontZag, Brushes.Black, New PointF(ev.MarginBounds.Left + bbreit + LogoAbstand, Y2))
            End If
        End If
        ' Unlike Ueberschrift, the pieces here exclude the '#': "Titel#Gerät#Text#" gives three
        ' pieces.
        Buchstabenzahl1 = 1
        Do
            Trennung1 = InStr(Buchstabenzahl1, SO, "#")
            If Trennung1 = 0 Then Exit Do
            i = i + 1
            Fels(i) = Mid(SO, Buchstabenzahl1, Trennung1 - Buchstabenzahl1)
            Buchstabenzahl1 = Trennung1 + 1
        Loop
        ' Lines start one 18 pt line height below the top margin.
        Y1 = Y2 + FontZZ.GetHeight(ev.Graphics)

        For j = 1 To i
            Select Case j
                Case 1
                    'die erste Überschriftszeile
                    FontU = FontUeber
                Case 2
                    FontU = FontZag3
                Case Else
                    If ErsterDurchlauf = True Then
                        'die erste Zeile Text kommt erst danach, deshalb größer
                        ErsterDurchlauf = False
                        Y1 = Y1 + 3
                    End If
                    FontU = FontP
            End Select
            DruckText(ev.Graphics, Fels(j), FontU, Brushes.Black, New PointF(ev.MarginBounds.Left, Y1))
            ' Y1 is not advanced after the last line, so it ends at that line's top. ErsteZeile is
            ' Y1 / TxtB, e.g. 300 / 15 = 20.
            If j < i Then Y1 = Y1 + FontU.GetHeight(ev.Graphics)
        Next j
        'muss für die Platzierung außerhalb des Druckbereiches gemerkt werden
        ErsteZeile = Y1 / TxtB
8:
    End Sub

    Public Sub Ueberschrift2(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal TxtL As Single, ByVal TxtB As Single, ByRef Zeile1 As String, ByRef Zeile2 As String, ByRef Buchstabenzahl As Single, ByRef ErsteZeile As Single, Optional ByVal Mannschaft As String = "")
        Dim Daf As Short
        Dim Zeile As String
        Dim FontU As Font
        Dim FontStil As FontStyle = FontStyle.Bold
        Dim Y2, X1, Y1 As Single
        Dim FontP, FontT, FontUeber, FontZZ, FontZag, FontZag2 As Font
        Dim TxtGr As SizeF
        Dim ErsterDurchlaufAbBlank As Boolean
        Dim Bildja As Boolean
        Dim bildDateiPfad As String
        Dim Bild As Image
        Dim bbreit As Single
        Dim LogoAbstand As Single
        Dim i As Short

        Dim Vorzeile As String
        Dim AbstandX As Single
        Dim Formatja As Boolean, Fsize As Single

        FontP = New Font("Arial", 10)
        FontT = New Font("Arial", 16)
        FontUeber = New Font("Arial", 18, FontStil)
        FontZZ = New Font("Arial", 14, FontStyle.Underline)
        FontZag = New Font("Arial", 9)
        FontZag2 = New Font("Arial", 8)
        TxtGr = New SizeF
        ErsterDurchlaufAbBlank = True

        X1 = 5
        Y2 = ev.MarginBounds.Top
        Cursor.Current = Cursors.WaitCursor
        ' Here the logo depends only on LogoDatei; no parameter turns it off.
        If LogoDatei(4, "") = True And LogoDatei(1, "") = True Then Bildja = True
        'Eigenes Logo vor den Vereinsnamen drucken
        If Bildja Then
            LogoDatei(3, bildDateiPfad)
            Bild = Image.FromFile(bildDateiPfad)
            TxtGr = DruckMass(ev.Graphics, "B", FontT)
            Y1 = TxtGr.Height + X1
            bbreit = Bild.Size.Width * Y1 / Bild.Size.Height
            Dim brect As New RectangleF(ev.MarginBounds.Left + 0.5 * TxtL, Y2 - X1 - 1, bbreit, Y1)
            ev.Graphics.DrawImage(Bild, brect)
            Bild.Dispose()
            LogoAbstand = 2
        End If

        If Zeile1NichtDrucken = False Then
            If Mannschaft = "" Then
                Vorzeile = Eigner
            Else
                Vorzeile = Mannschaft
            End If
            ' Formatja is never set, so the name is drawn whenever Zeile1NichtDrucken is False.
            If Not (Bildja And Formatja) Then
                DruckText(ev.Graphics, Vorzeile, FontT, Brushes.Black, New PointF(ev.MarginBounds.Left + bbreit + LogoAbstand, Y2))
            End If
        End If
        ' Header lines start 2 units below one 16 pt line under the top margin.
        AbstandX = Y2 + FontT.GetHeight(ev.Graphics) + 2
        'Ü.txt öffnen und Überschriften formatieren
        Daf = FreeFile()
        TextAlsUtf8("Ü.txt")
        FileOpen(Daf, "Ü.txt", OpenMode.Input)
        Do While EOF(Daf) = False
            Zeile = LineInput(Daf)
            ErsterDurchlaufAbBlank = False
            Fsize = 0
            ' i counts every line, including Platz= and Pufferzone= lines, so such a line uses up
            ' one of the numbered slots below.
            i = i + 1
            ' Lines with these prefixes are printed in 8 pt with the prefix cut off, e.g.
            ' "Platz=3" prints "3".
            If Left(Zeile, 6) = "Platz=" Then
                'Formatierung auswerten
                ErsterDurchlaufAbBlank = True
                FontU = FontZag2
                Zeile = Right(Zeile, Len(Zeile) - 6)
            ElseIf Left(Zeile, 11) = "Pufferzone=" Then
                ErsterDurchlaufAbBlank = True
                FontU = FontZag2
                Zeile = Right(Zeile, Len(Zeile) - 11)
            Else
                Select Case i
                    Case 1
                        'Name der Übung
                        ErsterDurchlaufAbBlank = True
                        FontU = FontUeber
                        Fsize = 2
                    Case 2
                        'Gerät
                        ErsterDurchlaufAbBlank = True
                        FontU = FontZZ
                        Fsize = 2
                    Case 3, 4, 5
                        'weitere Hintergrundinformationen
                        ErsterDurchlaufAbBlank = True
                        FontU = FontZag
                        If i = 5 Then Fsize = 2
                        'letzte Zeile stand immer auf Top, das schieben wir hier aber auch etwas runter.
                    Case 6
                        Zeile1 = Zeile
                        'Zeile in die Variable Zeile 0 schreiben, wird von Programm aufgerufen
                    Case 7
                        Zeile2 = Zeile
                End Select
            End If
            ' Empty lines print nothing; only an empty fifth line still advances by one line
            ' height.
            If ErsterDurchlaufAbBlank = True Then
                If Zeile <> "" Then
                    DruckText(ev.Graphics, Zeile, FontU, Brushes.Black, New PointF(ev.MarginBounds.Left, AbstandX))
                    AbstandX = AbstandX + FontU.GetHeight(ev.Graphics) + Fsize
                Else
                    If i = 5 Then AbstandX = AbstandX + FontU.GetHeight(ev.Graphics)
                End If
            End If
        Loop

        FileClose(Daf)
        ' ErsteZeile counts AbstandX in heights of a 10 pt "Ü", e.g. 320 / 16 = 20.
        TxtGr = DruckMass(ev.Graphics, "Ü", FontP)
        ErsteZeile = AbstandX / TxtGr.Height

    End Sub

    ''' <summary>
    ''' Trims Txt and removes characters from the end until its width fits Laenge × TxtL. Width is
    ''' measured in the given size, bold when Fett is set. For example, Laenge 8 with TxtL 10 allows
    ''' 80 units.
    ''' </summary>
    Public Function MaxT(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal TxtL As Single, ByVal Fontsize As Single, ByRef Laenge As Single, ByVal Txt As String, Optional ByRef Fett As Boolean = False) As String
        Dim UFont, FontF1, FontF2 As Font
        FontF1 = New Font("Arial", Fontsize)
        FontF2 = New Font("Arial", Fontsize, FontStyle.Bold)
        Dim TxtGr As SizeF
        TxtGr = New SizeF
        If Fett = True Then
            UFont = FontF2
        Else
            UFont = FontF1
        End If
        Txt = Trim(Txt)
        If Txt <> "" Then
            Do While DruckMass(ev.Graphics, Txt, UFont).Width > (Laenge * TxtL)
                Txt = Left(Txt, Len(Txt) - 1)
            Loop
        End If
        MaxT = Txt
    End Function

    ''' <summary>
    ''' Prints one row at TxtB × Zeile below the top margin. Each '#'-terminated field of SO is
    ''' placed at a column taken from the comma-terminated list Posi.
    ''' </summary>
    Public Sub DZeile(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef TxtL As Single, ByRef TxtB As Single, ByRef Zeile As Single, ByRef SO As String, ByRef Posi As String, ByRef Ausrichtung As String, Optional ByRef Fett As Boolean = False, Optional ByRef FSizeD As Single = 0, Optional ByVal FStrikeout As Boolean = False, Optional ByVal FarbeWeiß As Boolean = False)
        Dim i As Short
        Dim Posix1 As Short
        Dim Posix2 As Short
        Dim FontG As Single
        Dim Synchron As Brush
        Dim Posit1 As Short
        Dim PosiW As Single
        Dim PositiX() As Single
        ReDim PositiX(15)
        Dim FontP, FontT, FontF, FontD As Font
        Dim TxtGr As SizeF
        Dim Position3 As Single, Positiin As Single
        Dim Fels(15) As String

        ' An FSizeD of 0 means 10 pt.
        FontG = IIf(FSizeD = 0, 10, FSizeD)

        FontP = New Font("Arial", FontG)
        FontT = New Font("Arial", FontG, FontStyle.Bold)
        FontD = New Font("Arial", FontG, FontStyle.Strikeout)
        TxtGr = New SizeF

        Synchron = IIf(FarbeWeiß, Brushes.White, Brushes.Black)

        ' Bold takes precedence over strikeout, and a strikeout row with an empty SO is not drawn
        ' at all.
        If Fett = True Then
            FontF = FontT
        Else
            If FStrikeout = True Then
                If SO = "" Then Exit Sub
                FontF = FontD
            Else
                FontF = FontP
            End If

        End If

        PosiW = TxtB * Zeile

        'den Text in die Felder bringen
        Posix2 = 1
        Posit1 = 0
        ' Fields exclude the '#' and text after the last '#' is dropped; both arrays hold entries
        ' 1 to 15.
        Do
            Posix1 = InStr(Posix2, SO, "#")
            If Posix1 = 0 Then Exit Do
            Posit1 = Posit1 + 1
            Fels(Posit1) = Mid(SO, Posix2, Posix1 - Posix2)
            Posix2 = Posix1 + 1
        Loop
        'die Position kann nur ein Komma als Trennzeichen haben
        Posix2 = 1
        ' Posi values are read with Val, and only entries followed by a comma count. Posit1 then
        ' holds the number of positions, which decides how many fields are printed.
        Posit1 = 0
        Do
            Posix1 = InStr(Posix2, Posi, ",")
            If Posix1 = 0 Then Exit Do
            Posit1 = Posit1 + 1
            PositiX(Posit1) = Val(Mid(Posi, Posix2, Posix1 - Posix2))
            Posix2 = Posix1 + 1
        Loop
        ' Positions add up as offsets in units of TxtL: "1,10,5," with TxtL 6 puts the fields at
        ' 6, 66 and 96 from the left margin. Mitte centres each field on its point, Rechts ends it
        ' there and Links starts it there. Any other value prints nothing.
        Select Case Ausrichtung

            Case "Mitte"
                For i = 1 To Posit1
                    Positiin = Positiin + (PositiX(i) * TxtL)
                    TxtGr = DruckMass(ev.Graphics, Fels(i), FontF)
                    Position3 = TxtGr.Width / 2
                    DruckText(ev.Graphics, Fels(i), FontF, Synchron, New PointF(ev.MarginBounds.Left + Positiin - Position3, ev.MarginBounds.Top + PosiW))
                Next i

            Case "Links"
                For i = 1 To Posit1
                    Positiin = Positiin + PositiX(i) * TxtL
                    DruckText(ev.Graphics, Fels(i), FontF, Synchron, New PointF(ev.MarginBounds.Left + Positiin, ev.MarginBounds.Top + PosiW))
                Next i

            Case "Rechts"
                For i = 1 To Posit1
                    Positiin = Positiin + PositiX(i) * TxtL
                    TxtGr = DruckMass(ev.Graphics, Fels(i), FontF)
                    DruckText(ev.Graphics, Fels(i), FontF, Synchron, New PointF(ev.MarginBounds.Left + Positiin - TxtGr.Width, ev.MarginBounds.Top + PosiW))
                Next i
        End Select
9:
    End Sub
End Class
