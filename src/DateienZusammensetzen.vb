Imports System.Data.OleDb
''' <summary>
''' Hält das Datum des letzten Programmaufrufs fest und legt die Dateien, die mit dem Programm
''' ausgeliefert werden (Word-Vorlagen, Cursor), in den Arbeitsordner.
''' </summary>
Friend Class DateienZusammensetzen

    ''' <summary>
    ''' Schreibt das Datum (yyyyMMdd) in Divers.LetzterAufruf, die einzige Zeile der Tabelle.
    ''' </summary>
    Public Sub SetzeLetzterAufruf(ByVal Datum As String)
        command.Parameters.Clear()
        command.CommandText = "UPDATE Divers SET LetzterAufruf = ?"
        command.Parameters.AddWithValue("?", Datum)
        command.ExecuteNonQuery()
        command.Parameters.Clear()
    End Sub

    Public Function DatumRück(ByVal Datum As Date) As String
        DatumRück = Format(Datum, MODULE1.DatumRück)
    End Function

    ''' <summary>
    ''' Kopiert jede Datei aus ProgrammPfad &amp; "Dateien\" nach Pfad (ohne Trennzeichen am Ende).
    ''' </summary>
    Public Shared Sub ExtractDateien(ByVal Pfad As String)
        Dim Quelle As String = ProgrammPfad & "Dateien\"
        If Not My.Computer.FileSystem.DirectoryExists(Quelle) Then Exit Sub
        For Each Datei As String In My.Computer.FileSystem.GetFiles(Quelle, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
            My.Computer.FileSystem.CopyFile(Datei, Pfad & "\" & System.IO.Path.GetFileName(Datei), True)
        Next
    End Sub
End Class
