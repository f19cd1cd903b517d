' Stand-in for System.Data.OleDb with the Jet 4.0 provider (Microsoft.Jet.OLEDB.4.0): OleDbConnection,
' OleDbCommand with its Parameters, OleDbDataReader. Only the members the program calls.
' The SQL goes on to SQLite through Mono.Data.Sqlite; the file named by "Data Source" is an SQLite file
' (made from ValteVio.sql). What Jet accepts and SQLite does not is translated here:
' DELETE * FROM, SELECT ... INTO (keeping the column types), a number glued to And/Or, unnamed ?
' parameters bound by position, ALTER TABLE ... ADD of several columns, bit/char DDL.
' Values are read back by declared column type: YESNO/BIT as Boolean, SMALLINT as Short, INT as Integer,
' REAL as Single, DOUBLE/FLOAT as Double, DATETIME as Date, NULL as DBNull. Column names are found
' without regard to case. Text columns are COLLATE NOCASE in the schema, so compares ignore case.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly Verbindungstext As String
        Friend Sqlite As SqliteConnection
        Private Shared Angemeldet As Boolean

        Public Sub New(ByVal connectionString As String)
            Verbindungstext = connectionString
        End Sub

        Public Sub Open()
            Dim Datei As String = FindeDatei(DatenQuelle(Verbindungstext))
            ' Jet cannot open a file that is not there; SQLite would make an empty one.
            If Not File.Exists(Datei) Then Throw New FileNotFoundException("Datenbank nicht gefunden: " & Datei, Datei)
            If Not Angemeldet Then
                SqliteFunction.RegisterFunction(GetType(JetTextvergleich))
                Angemeldet = True
            End If
            Sqlite = New SqliteConnection("Data Source=" & Datei & ";Version=3;")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Close()
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        ' Data Source=...; Provider and the Jet password are ignored.
        Private Shared Function DatenQuelle(ByVal Text As String) As String
            For Each Teil As String In Text.Split(";"c)
                Dim Gleich As Integer = Teil.IndexOf("="c)
                If Gleich > 0 AndAlso String.Equals(Teil.Substring(0, Gleich).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return Teil.Substring(Gleich + 1).Trim()
                End If
            Next
            Return ""
        End Function

        ' Backslashes become "/", and each folder is found without regard to case (DATEN\ and Daten\).
        Private Shared Function FindeDatei(ByVal Pfad As String) As String
            Pfad = Pfad.Replace("\", "/")
            If File.Exists(Pfad) Then Return Pfad
            Dim Teile() As String = Pfad.Split("/"c)
            Dim Weg As String = If(Pfad.StartsWith("/"), "/", "")
            For i As Integer = 0 To Teile.Length - 1
                If Teile(i) = "" Then Continue For
                Dim Naechster As String = If(Weg = "" OrElse Weg.EndsWith("/"), Weg & Teile(i), Weg & "/" & Teile(i))
                If Not File.Exists(Naechster) AndAlso Not Directory.Exists(Naechster) Then
                    Dim Ordner As String = If(Weg = "", ".", Weg)
                    If Directory.Exists(Ordner) Then
                        For Each Eintrag As String In Directory.GetFileSystemEntries(Ordner)
                            If String.Equals(Path.GetFileName(Eintrag), Teile(i), StringComparison.OrdinalIgnoreCase) Then
                                Naechster = If(Weg = "", Path.GetFileName(Eintrag), Eintrag)
                                Exit For
                            End If
                        Next
                    End If
                End If
                Weg = Naechster
            Next
            Return Weg
        End Function
    End Class

    ' Jet compared text without regard to case, umlauts included; SQLite's own NOCASE knows only A-Z.
    ' The schema declares text columns COLLATE NOCASE, and this replaces NOCASE on every connection.
    <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
    Public Class JetTextvergleich
        Inherits SqliteFunction

        Public Overrides Function Compare(ByVal param1 As String, ByVal param2 As String) As Integer
            If String.Equals(param1, param2, StringComparison.OrdinalIgnoreCase) Then Return 0
            Dim Ergebnis As Integer = String.Compare(param1, param2, StringComparison.CurrentCultureIgnoreCase)
            If Ergebnis = 0 Then Ergebnis = String.CompareOrdinal(param1, param2)
            Return Ergebnis
        End Function
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Liste As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Liste.Add(P)
            Return P
        End Function

        Public Sub Clear()
            Liste.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Verbindung As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        Friend Sub New(ByVal Verbindung As OleDbConnection)
            Me.Verbindung = Verbindung
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Dim Sql As String = CommandText.Trim().TrimEnd(";"c)
            Dim M As Match

            ' SELECT cols INTO Ziel FROM ...: the new table gets the declared types of the columns read.
            M = Regex.Match(Sql, "^SELECT\s+(?<Spalten>.+?)\s+INTO\s+(?<Ziel>\w+)\s*(?<Rest>FROM\b.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If M.Success AndAlso Not InTextLiteral(Sql, M.Groups("Ziel").Index) Then
                Dim Auswahl As String = "SELECT " & M.Groups("Spalten").Value & " " & M.Groups("Rest").Value
                Dim Spalten As New List(Of String)
                Using Cmd As SqliteCommand = Baue(Auswahl)
                    Using R As SqliteDataReader = Cmd.ExecuteReader()
                        For i As Integer = 0 To R.FieldCount - 1
                            Spalten.Add("""" & R.GetName(i).Replace("""", """""") & """ " & SpaltenTyp(R.GetDataTypeName(i)))
                        Next
                    End Using
                End Using
                Fuehre("CREATE TABLE " & M.Groups("Ziel").Value & " (" & String.Join(", ", Spalten) & ")")
                Return Fuehre("INSERT INTO " & M.Groups("Ziel").Value & " " & Auswahl)
            End If

            ' ALTER TABLE t ADD a int, b char(8): one ADD COLUMN per column.
            M = Regex.Match(Sql, "^ALTER\s+TABLE\s+(?<Tabelle>\S+)\s+ADD\s+(COLUMN\s+)?(?<Liste>.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If M.Success Then
                For Each Spalte As String In TeileAufKomma(M.Groups("Liste").Value)
                    Fuehre("ALTER TABLE " & M.Groups("Tabelle").Value & " ADD COLUMN " & Ddl(Spalte.Trim()))
                Next
                Return 0
            End If

            If Regex.IsMatch(Sql, "^CREATE\s+TABLE\b", RegexOptions.IgnoreCase) Then Sql = Ddl(Sql)
            Return Fuehre(Sql)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using Cmd As SqliteCommand = Baue(CommandText.Trim().TrimEnd(";"c))
                Using R As SqliteDataReader = Cmd.ExecuteReader()
                    Return New OleDbDataReader(R)
                End Using
            End Using
        End Function

        Private Function Fuehre(ByVal Sql As String) As Integer
            Using Cmd As SqliteCommand = Baue(Sql)
                Return Cmd.ExecuteNonQuery()
            End Using
        End Function

        ' A new SQLite command for each run, so that a reader still open on the same OleDbCommand is no hindrance.
        Private Function Baue(ByVal Sql As String) As SqliteCommand
            Dim Cmd As SqliteCommand = Verbindung.Sqlite.CreateCommand()
            Cmd.CommandText = Uebersetze(Sql)
            For i As Integer = 0 To Parameters.Liste.Count - 1
                Cmd.Parameters.AddWithValue("@p" & (i + 1), Parameters.Liste(i).Value)
            Next
            Return Cmd
        End Function

        ' Jet SQL -> SQLite, outside of text literals only.
        Private Shared Function Uebersetze(ByVal Sql As String) As String
            Sql = Regex.Replace(Sql, "^\s*DELETE\s+\*\s*FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim Ergebnis As New StringBuilder
            Dim Nummer As Integer = 0
            Dim Stueck As New StringBuilder
            Dim InText As Boolean = False
            For Each Zeichen As Char In Sql & " "
                If InText Then
                    Ergebnis.Append(Zeichen)
                    If Zeichen = "'"c Then InText = False
                ElseIf Zeichen = "'"c Then
                    Ergebnis.Append(Aussen(Stueck.ToString(), Nummer)).Append(Zeichen)
                    Stueck.Clear()
                    InText = True
                Else
                    Stueck.Append(Zeichen)
                End If
            Next
            Ergebnis.Append(Aussen(Stueck.ToString(), Nummer))
            Return Ergebnis.ToString()
        End Function

        Private Shared Function Aussen(ByVal Teil As String, ByRef Nummer As Integer) As String
            ' "= 3and TurnierNr": the number glued to the keyword.
            Teil = Regex.Replace(Teil, "\b(\d+)(and|or)\b", "$1 $2", RegexOptions.IgnoreCase)
            Dim Sb As New StringBuilder
            For Each Zeichen As Char In Teil
                If Zeichen = "?"c Then
                    Nummer += 1
                    Sb.Append("@p").Append(Nummer)
                Else
                    Sb.Append(Zeichen)
                End If
            Next
            Return Sb.ToString()
        End Function

        Private Shared Function InTextLiteral(ByVal Sql As String, ByVal Stelle As Integer) As Boolean
            Dim Anzahl As Integer = 0
            For i As Integer = 0 To Stelle - 1
                If Sql(i) = "'"c Then Anzahl += 1
            Next
            Return Anzahl Mod 2 = 1
        End Function

        Private Shared Function TeileAufKomma(ByVal Liste As String) As List(Of String)
            Dim Teile As New List(Of String)
            Dim Tiefe As Integer = 0
            Dim Anfang As Integer = 0
            For i As Integer = 0 To Liste.Length - 1
                Select Case Liste(i)
                    Case "("c : Tiefe += 1
                    Case ")"c : Tiefe -= 1
                    Case ","c
                        If Tiefe = 0 Then
                            Teile.Add(Liste.Substring(Anfang, i - Anfang))
                            Anfang = i + 1
                        End If
                End Select
            Next
            Teile.Add(Liste.Substring(Anfang))
            Return Teile
        End Function

        ' Jet DDL types: bit is a Yes/No column (never NULL in Jet), char(n) compares without regard to case.
        Private Shared Function Ddl(ByVal Text As String) As String
            Text = Regex.Replace(Text, "\bbit\b", "YESNO NOT NULL DEFAULT 0", RegexOptions.IgnoreCase)
            Return Regex.Replace(Text, "\b(char|text)\s*\(\s*\d+\s*\)(?!\s*COLLATE)", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End Function

        ' Declared type for a column made by SELECT ... INTO.
        Private Shared Function SpaltenTyp(ByVal Typ As String) As String
            If String.IsNullOrEmpty(Typ) Then Return ""
            If OleDbDataReader.IstJaNein(Typ) Then Return Typ & " NOT NULL DEFAULT 0"
            If Typ.ToUpperInvariant().Contains("CHAR") OrElse Typ.ToUpperInvariant().Contains("TEXT") Then Return Typ & " COLLATE NOCASE"
            Return Typ
        End Function
    End Class

    ' The rows are read in full at ExecuteReader, so an open reader never holds the database
    ' (Jet let the program write, even to the table being read, while a reader was open).
    Public Class OleDbDataReader
        Private ReadOnly Spalten As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Zeilen As New List(Of Object())
        Private Zeile As Integer = -1

        Friend Sub New(ByVal R As SqliteDataReader)
            Dim Anzahl As Integer = R.FieldCount
            Dim Typen(Anzahl - 1) As String
            For i As Integer = 0 To Anzahl - 1
                If Not Spalten.ContainsKey(R.GetName(i)) Then Spalten.Add(R.GetName(i), i)
                Typen(i) = If(R.GetDataTypeName(i), "")
            Next
            While R.Read()
                Dim Werte(Anzahl - 1) As Object
                For i As Integer = 0 To Anzahl - 1
                    Werte(i) = Wandle(R, i, Typen(i))
                Next
                Zeilen.Add(Werte)
            End While
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Zeilen.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            If Zeile < Zeilen.Count Then Zeile += 1
            Return Zeile < Zeilen.Count
        End Function

        Public Sub Close()
            Zeilen.Clear()
            Zeile = -1
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer
                If Not Spalten.TryGetValue(name, i) Then Throw New IndexOutOfRangeException(name)
                If Zeile < 0 OrElse Zeile >= Zeilen.Count Then Throw New InvalidOperationException("Keine Zeile gelesen.")
                Return Zeilen(Zeile)(i)
            End Get
        End Property

        Friend Shared Function IstJaNein(ByVal Typ As String) As Boolean
            Dim T As String = Typ.ToUpperInvariant()
            Return T.StartsWith("YESNO") OrElse T.StartsWith("BIT") OrElse T.StartsWith("BOOL") OrElse T.StartsWith("LOGICAL")
        End Function

        ' The raw SQLite value, turned into the type the declared column type names.
        Private Shared Function Wandle(ByVal R As SqliteDataReader, ByVal i As Integer, ByVal Typ As String) As Object
            If R.IsDBNull(i) Then Return DBNull.Value
            Dim T As String = Typ.ToUpperInvariant()
            Dim Wert As Object
            If T.Contains("DATE") OrElse T.Contains("TIME") Then
                ' Jet took dates as text in the current culture; they are stored as that text.
                Dim Text As String = R.GetString(i)
                Dim Datum As Date
                If Date.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.None, Datum) OrElse Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.None, Datum) Then Return Datum
                Return Text
            End If
            Wert = R.GetValue(i)
            Try
                If IstJaNein(T) Then
                    If TypeOf Wert Is String Then Return CStr(Wert).Trim().ToUpperInvariant() = "TRUE" OrElse Val(Wert) <> 0
                    Return Convert.ToDouble(Wert, CultureInfo.InvariantCulture) <> 0
                End If
                If TypeOf Wert Is String AndAlso Not (T.Contains("INT") OrElse T.Contains("REAL") OrElse T.Contains("FLOA") OrElse T.Contains("DOUB") OrElse T.Contains("SINGLE")) Then Return Wert
                If T.Contains("SMALLINT") OrElse T.Contains("SHORT") Then Return Convert.ToInt16(Wert, CultureInfo.InvariantCulture)
                If T.Contains("INT") OrElse T = "LONG" Then Return Convert.ToInt32(Wert, CultureInfo.InvariantCulture)
                If T.Contains("REAL") OrElse T.Contains("SINGLE") Then Return Convert.ToSingle(Wert, CultureInfo.InvariantCulture)
                If T.Contains("FLOA") OrElse T.Contains("DOUB") Then Return Convert.ToDouble(Wert, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
                ' A value SQLite kept as given (text in a number column) comes back as it is.
            End Try
            If TypeOf Wert Is Long Then
                Dim L As Long = CLng(Wert)
                If L >= Integer.MinValue AndAlso L <= Integer.MaxValue Then Return CInt(L)
            End If
            Return Wert
        End Function
    End Class

End Namespace
