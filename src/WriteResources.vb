' Holds maintenance routines for numbered resource strings and culture date formats. ResDoppelt
' scans source files for res( calls and lists numbers repeated back to back in one file.
' ErstelleTxtDatei turns a key=value text file into a .resx file beside the executable, and
' checkresource reads that .resx. checkresource lists keys where the base entry and the entry with
' E appended disagree about a leading space. The date routines build local strings only, and
' Datuminfo also sets the shared Culture value.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Imports Microsoft.VisualBasic.CallType
Imports Microsoft.Office.Interop
Imports System.Globalization
Imports System.Resources
Imports System.Runtime.InteropServices

Public Class WriteResources

    ''' <summary>
    ''' Each hit is compared only with the previous hit, which DoppelteNr and DoppelteDatei carry
    ''' across lines and files. Repeats separated by another number are therefore not reported.
    ''' </summary>
    Shared Sub ResDoppelt()
        Dim Nummer, DoppelteNr As Integer
        Dim rDatei() As String
        Dim DoppelteDatei As String
        Dim Index As Integer = -1
        Dim FreieNr As Integer = FreeFile()
        Dim FileMask As String = "*.vb"
        Dim dir As String = "E:\VisualStudio2008\ValteVio500\"
        For Each foundFile As String In My.Computer.FileSystem.GetFiles _
            (dir, FileIO.SearchOption.SearchTopLevelOnly, FileMask)
            FileOpen(FreieNr, foundFile, OpenMode.Input, OpenAccess.Default)

            Do While Not EOF(FreieNr)
                Dim LesePuffer As String = LineInput(FreieNr)
                Dim AnfPos As Integer = 1
                Do
                    Dim FundPosition As Integer = InStr(AnfPos, LesePuffer, " res(", CompareMethod.Binary)
                    If FundPosition = 0 Then Exit Do
                    Dim EndPos = InStr(FundPosition, LesePuffer, ")", CompareMethod.Binary)
                    If EndPos = 0 Then Exit Do
                    ' For " res(42)" found at position p, the digits start at p+5 and the ")" sits
                    ' at p+7, giving length 2 and Nummer 42. Text that is not numeric yields 0
                    ' through Val.
                    Nummer = CInt(Val(Mid(LesePuffer, FundPosition + 5, EndPos - 1 - (FundPosition + 4)))) 'End- begin -1

                    If Nummer <> 115 Then
                        If Nummer = DoppelteNr And DoppelteDatei = foundFile Then
                            Dim fi = My.Computer.FileSystem.GetFileInfo(foundFile)


                            Index += 1
                            ReDim Preserve rDatei(Index)
                            rDatei(Index) = "res(" + CStr(Nummer) + ") in " + fi.Name
                        End If
                        DoppelteNr = Nummer
                        DoppelteDatei = foundFile
                    End If

                    ' Restarting just past the "(" lets several calls on one line be found in
                    ' turn.
                    AnfPos = FundPosition + 5
                Loop

            Loop
            Dim FileNrArray() As Integer = New Integer() {FreieNr}
            FileClose(FileNrArray)

        Next

        Dim ResultateDatei As String = dir + "ResListe.txt"
        Tod(ResultateDatei)
        Dim Ausgabe As String
        For erg = 0 To Index
            Ausgabe = Ausgabe & rDatei(erg) & VBTrenn
        Next
        ' In Binary mode, record number 1 is the first byte, so the joined list is written from
        ' the start of the file.
        FileOpen(FreieNr, dir + "ResListe.txt", OpenMode.Binary, OpenAccess.Default)

        FilePut(FreieNr, Ausgabe, 1, False)

        Dim FileClsArray() As Integer = New Integer() {FreieNr}
        FileClose(FileClsArray)

        Try
            Call Process.Start(dir + "ResListe.txt")

        Catch explist As Exception

        End Try
        Stop
    End Sub

    Shared Sub schreibdatum()
        Dim Datum As Date
        Dim DateTimeInfo As DateTimeFormatInfo = New CultureInfo("en-US", False).DateTimeFormat
        Datum = New Date(2002, 1, 15, 10, 0, 0)
        Dim zeit(24) As String
        For z = 1 To 24
            ' Adding the hour before formatting makes the first label 11:00 AM and the last 10:00
            ' AM of the next day. Index 0 stays empty.
            Datum = DateAdd(DateInterval.Hour, 1, Datum)
            zeit(z) = (Datum.ToString("hh:mm", DateTimeInfo) + RTrim(Datum.ToString(" tt", DateTimeInfo)))
        Next
    End Sub

    Shared Sub Datuminfo()
        Dim myCultures() As String = {"de-DE", "en-ZA", "en-GB", "en-US"}
        Dim Formate() As String = {"dd.MM.yyyy", "yyyy/MM/dd", "dd/MM/yyyy", "MM.dd.yyyy"}
        Dim DateTimeInfo As DateTimeFormatInfo
        Dim theDate As Date
        Dim strLang As String
        Dim strKurz As String
        Dim strZeit As String
        Dim StrzeitKurz As String
        Dim kurzdat As String
        Dim muster As String
        For n = 0 To UBound(myCultures)
            DateTimeInfo = New CultureInfo(myCultures(n), False).DateTimeFormat

            theDate = New Date(2002, 1, 15, 23, 59, 0)
            strKurz = (myCultures(n) & ": " & theDate.ToString("d", DateTimeInfo))
            strLang = (myCultures(n) & ": " & theDate.ToString("m", DateTimeInfo))
            strZeit = theDate.ToString("tt", DateTimeInfo)
            StrzeitKurz = String.Format("{0:" + DateTimeInfo.ShortTimePattern + "}", theDate)
            kurzdat = DateTimeInfo.LongTimePattern
            muster = DateTimeInfo.MonthDayPattern
            ' Culture is overwritten on each pass, so after the loop it holds en-US.
            Culture = myCultures(n)
        Next n

    End Sub

    Shared Sub ErstelleTxtDatei()
        Dim ZeilenInfo As Long = 2000
        Dim FreieNr As Integer = FreeFile()
        ProgrammPfad = My.Application.Info.DirectoryPath
        AddDirSep(ProgrammPfad) 'nachfolgenden Backslash hinzufügen
        Dim Quelle As String = "E:\VisualStudio2008\ValteVio55_10\Resources\Resource.txt"
        Dim ResxDatei = ProgrammPfad + "ValteVio.resx"
        Dim writer As New ResXResourceWriter(ResxDatei)

        FileOpen(FreieNr, Quelle, OpenMode.Input, OpenAccess.Default)
        Dim lesezeile As String

        Do While Not EOF(FreieNr)
            ' A key is split at the first "=" only. For "12 = Datei" the key becomes 12 and the
            ' value " Datei", which keeps its leading space because only RTrim is applied.
            lesezeile = Trim(LineInput(FreieNr))

            Dim PosGleich = InStr(lesezeile, "=")

            Dim Wert As String
            Dim Befehl As String
            If PosGleich > 0 Then
                Befehl = Left(lesezeile, PosGleich - 1)
                ' Lines without "=" or with nothing after it add no resource.
                If Len(lesezeile) > PosGleich Then
                    Wert = Right(lesezeile, Len(lesezeile) - PosGleich)
                    writer.AddResource(Trim(Befehl), RTrim(Wert))
                End If
            End If
        Loop


        Dim FileNrArray() As Integer = New Integer() {FreieNr}
        FileClose(FileNrArray)

        ' Close generates the .resx content from the added resources.
        writer.Close()

    End Sub

    Shared Sub checkresource()
        ' Relies on ProgrammPfad already ending in a separator, as ErstelleTxtDatei leaves it.
        Dim RDatei As String = ProgrammPfad + "ValteVio.resx"

        reader = New ResXResourceSet(RDatei)
        Dim Suchvar, PrüfVar As String
        Dim FreieNr As Integer
        Dim Ausgabe As String
        For i As Integer = 1 To 1121

            Suchvar = res(i.ToString())
            PrüfVar = res(i.ToString() + "E")

            ' Lists i when exactly one value begins with a space. For example, " Datei" against
            ' "File" is listed, while two values that both start with a space are not.
            If (((Left(Suchvar, 1) = " ") And Not Left(PrüfVar, 1) = " ") Or (Not (Left(Suchvar, 1) = " ")) And (Left(PrüfVar, 1) = " ")) Then
                Ausgabe = Ausgabe + i.ToString() + VBTrenn
            End If

        Next
        Dim ListeDatei As String = "E:\VisualStudio2008\ValteVio53\Resources\Liste.txt"
        Tod(ListeDatei)
        FreieNr = FreeFile()
        FileOpen(FreieNr, ListeDatei, OpenMode.Binary, OpenAccess.Default)
        FilePut(FreieNr, Ausgabe, 1, False)
        Dim FileClsArray() As Integer = New Integer() {FreieNr}
        FileClose(FileClsArray)

        ' After the list is shown, End stops the whole application.
        Try
            Call Process.Start(ListeDatei)

        Catch explist As Exception

        End Try

        End

    End Sub
End Class
