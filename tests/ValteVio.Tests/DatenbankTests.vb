Imports Xunit
Imports ValteVio

' The database through the OleDb stand-in (stubs/OleDb.vb). Each test makes its own fresh database from
' ValteVio.sql (ProgrammTest.MacheDatenbank) and sets the MODULE1 globals as the start sets them, without
' the start itself: Initialisiere is one of the routines under test.
<Collection("Programm")>
Public Class DatenbankTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh database. MODULE1.File
    ''' "1" makes FileNr = 1 in the queries below, and ÖffneDB must come last because it opens the
    ''' connection that Sql and Werte use.
    ''' </summary>
    Public Sub New()
        ProgrammTest.MacheDatenbank()
        MODULE1.File = "1"
        Sprache = "D"
        reader = New System.Resources.ResXResourceSet(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ValteVio.resx"))
        TurnAktuellNr = 1
        ÖffneDB()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the connection releases the database before the next test recreates it.
        connection.Close()
    End Sub

    ''' <summary>
    ''' Sql runs a statement on the shared command of the open connection and returns no rows.
    ''' </summary>
    Private Shared Sub Sql(ByVal Anweisung As String)
        command.CommandText = Anweisung
        command.ExecuteNonQuery()
    End Sub

    Private Shared Function Werte(ByVal Anweisung As String, ByVal Spalte As String) As List(Of Object)
        Return ProgrammTest.Werte(Anweisung, Spalte)
    End Function

    <Fact>
    Public Sub OeffneDB_und_Initialisiere_auf_Version_5600()
        ' Initialisiere returns True only when every upgrade step succeeds. With Sprache "D",
        ' Divers.Kultur is expected to read "de-DE".
        Assert.True(Initialisiere())
        Assert.Equal("de-DE", Werte("SELECT Kultur FROM Divers", "Kultur").Single())
        Assert.Equal(2, Werte("SELECT FileNr FROM Einstellungen WHERE TurnierNr = 0", "FileNr").Count)
    End Sub

    <Fact>
    Public Sub holeAlterklassen_kopiert_die_Vorlagen()
        Dim TNr As Integer = 3
        holeAlterklassen(TNr)
        holeAlterklassen(TNr) ' replaces the set (DELETE * FROM), does not double it
        Dim Namen = Werte("SELECT Langform FROM StAlter WHERE FileNr = 1 and TurnierNr = 3 ORDER BY Klasse", "Langform")
        ' Five age classes are copied from the templates, and the lowest Klasse is "Jugend".
        Assert.Equal(5, Namen.Count)
        Assert.Equal("Jugend", Namen(0))
        ' TurnierNr glued to "and", Kurzform as ? parameter, compared without regard to case
        TurnAktuellNr = 3
        Assert.Equal("Senioren", Langform_Alter(0, "senh"))
        ' Switching Sprache to "E" and loading again replaces the German names with English ones,
        ' so Klasse 1 becomes "Juniors".
        Sprache = "E"
        holeAlterklassen(TNr)
        Assert.Equal("Juniors", Werte("SELECT Langform FROM StAlter WHERE FileNr = 1 and TurnierNr = 3 and Klasse = 1", "Langform").Single())
    End Sub

    <Fact>
    Public Sub AktualisierePool_fuegt_ein_und_aendert_nach_Name()
        Dim Jetzt As Date = Now
        Dim Spieler As New SpielerTyp With {.Name = "Meier, Jörg", .Club = "GC Nord", .NR = 1, .Geschlecht = 0, .Stamm = 12.3, .Pro = True, .Alter = 40, .Jahrgang = 1984}
        ' An empty third argument makes AktualisierePool insert a new pool entry.
        AktualisierePool(Spieler, Jetzt, "")
        Spieler.Name = "Meier, Jörg-Peter"
        Spieler.Club = "GC Süd"
        Spieler.Pro = False
        ' The third argument is the old name in upper case. The row is found by it regardless of
        ' case and changed, so Pooldat still holds exactly one row.
        AktualisierePool(Spieler, Jetzt, "MEIER, JÖRG")
        Assert.Equal("Meier, Jörg-Peter", Werte("SELECT Name FROM Pooldat", "Name").Single())
        Assert.Equal("GC Süd", Werte("SELECT Club FROM Pooldat", "Club").Single())
        Assert.Equal(Of Object)(False, Werte("SELECT Pro FROM Pooldat", "Pro").Single())
    End Sub

    <Fact>
    Public Sub AktualisiereNamelist_fuegt_ein_und_aendert()
        Sql("INSERT INTO Datum (FileNr, TurnierNr, Gespielt) VALUES (1, 1, False)")
        Dim Spieler As New SpielerTyp With {.Name = "Weber, Anna", .Club = "GC Ost", .Geschlecht = 1, .Stamm = 20.5, .Pro = True, .Alter = 30, .Jahrgang = 1994}
        ' True inserts player number 7 and False updates that row, so each query below finds a
        ' single row.
        AktualisiereNamelist(Spieler, 1, 7, True)
        Spieler.Club = "GC West"
        Spieler.Stamm = 18.2
        AktualisiereNamelist(Spieler, 1, 7, False)
        Assert.Equal("GC West", Werte("SELECT Club FROM Namelist WHERE NR = 7", "Club").Single())
        ' Stamm is compared as a Single, 18.2F, because the column does not return an exact
        ' decimal.
        Assert.Equal(18.2F, CSng(Werte("SELECT Stamm FROM Namelist WHERE NR = 7", "Stamm").Single()))
        Dim Pro As Object = Werte("SELECT Pro FROM Namelist WHERE NR = 7", "Pro").Single()
        Assert.IsType(Of Boolean)(Pro)
        Assert.Equal(Of Object)(True, Pro)
    End Sub

    <Fact>
    Public Sub JaNein_Spalte_kommt_als_Boolean()
        Sql("INSERT INTO TurnierDat (FileNr, Name) VALUES (1, 'Serie')")
        ' Without a Logo value LogoDatei reports False, and after setting the Yes/No column to
        ' true it reports True.
        Assert.False(LogoDatei(L_LogoCheck))
        Sql("UPDATE TurnierDat set Logo = true WHERE FileNr = 1")
        Assert.True(LogoDatei(L_LogoCheck))
    End Sub

    <Fact>
    Public Sub DELETE_Stern_und_SELECT_INTO()
        Dim TNr As Integer = 1
        holeAlterklassen(TNr)
        ' Tod_DBank with these flags empties StAlter for FileNr 1.
        Call New Dateienmanager().Tod_DBank("StAlter", False, True)
        Assert.Empty(Werte("SELECT Klasse FROM StAlter WHERE FileNr = 1", "Klasse"))

        Sql("INSERT INTO Jahr (FileNr, TurnierNr, NR, Pro) VALUES (1, 1, 5, True)")
        ' Kille_Trash removes Trashneu first, because SELECT INTO has to create the table itself.
        Kille_Trash("Trashneu")
        Sql("SELECT * INTO Trashneu " & "FROM Jahr WHERE FileNr = " & Val(MODULE1.File) & "")
        ' The Yes/No value survives SELECT INTO as a Boolean.
        Assert.Equal(Of Object)(True, Werte("SELECT Pro FROM Trashneu", "Pro").Single())
    End Sub

    <Fact>
    Public Sub Initialisiere_bringt_Version_5390_auf_5600()
        ' The layout before Bagger5400: without what 5400 and 5600 add, templates numbered from 0.
        Sql("DROP TABLE Analyse")
        ' These drops and updates rebuild the layout from before version 5400: RG_0 to RG_17 and
        ' Sp_0 to Sp_5 are removed, and the template classes for FileNr -1 are shifted down by 1.
        For i As Integer = 0 To 17
            Sql("ALTER TABLE TurnierDat DROP COLUMN RG_" & i)
        Next
        For i As Integer = 0 To 5
            Sql("ALTER TABLE TurnierDat DROP COLUMN Sp_" & i)
        Next
        Sql("ALTER TABLE Mannschaft DROP COLUMN crErgebnis")
        Sql("ALTER TABLE Jahr DROP COLUMN AK")
        Sql("UPDATE StAlter set Klasse = Klasse - 1 WHERE FileNr = -1")
        Sql("UPDATE AnzeigeDat set Version = 5390 WHERE Version > 0")
        Sql("INSERT INTO TurnierDat (FileNr, Name) VALUES (1, 'Serie')")
        ' The upgrade is expected to carry RG_5 = 9 over to TurnierDat and ScrHcpTeiler1_0 = 4
        ' over to Datum.RG_1.
        Sql("INSERT INTO Datum (FileNr, TurnierNr, RG_5, ScrHcpTeiler1_0) VALUES (1, 1, 9, 4)")
        Sql("INSERT INTO Jahr (FileNr, TurnierNr, NR) VALUES (1, 1, 5)")
        Sql("INSERT INTO Mannschaft (FileNr, TurnierNr, MannNr, MannName) VALUES (1, 1, 1, 'A')")

        Assert.True(Initialisiere())

        Assert.Equal(5600, CInt(Werte("SELECT Version FROM AnzeigeDat WHERE Version > 0", "Version").Single()))
        Assert.Equal(0, CInt(Werte("SELECT AK FROM Jahr", "AK").Single()))
        Assert.Equal(9, CInt(Werte("SELECT RG_5 FROM TurnierDat", "RG_5").Single()))
        Assert.Equal(4, CInt(Werte("SELECT RG_1 FROM Datum", "RG_1").Single()))
        Assert.Equal(0.0, CDbl(Werte("SELECT crErgebnis FROM Mannschaft", "crErgebnis").Single()))
        Assert.Empty(Werte("SELECT GiR FROM Analyse", "GiR"))
        ' After the upgrade the template classes start at 1 again.
        Assert.Equal(1, CInt(Werte("SELECT Klasse FROM StAlter WHERE FileNr = -1 and TurnierNr = 0 ORDER BY Klasse", "Klasse")(0)))
    End Sub

    <Fact>
    Public Sub Abgebrochene_Schritte_bleiben_für_den_nächsten_Start_offen()
        ' The layout before Bagger4800: its step goes through, and 4900 then fails on the Lochspiel
        ' column that the fresh database already has. The version says 4800 is done, 4900 is not.
        Sql("ALTER TABLE PlatzOrd DROP COLUMN crDelta")
        Sql("ALTER TABLE Jahr DROP COLUMN crErgebnis")
        Sql("ALTER TABLE Datum DROP COLUMN crAusgleich")
        For i As Integer = 0 To 53
            ' The name is built as i \ 27 followed by i Mod 27. For example, i = 0 gives
            ' Distanz_00, i = 26 gives Distanz_026, i = 27 gives Distanz_10 and i = 53 gives
            ' Distanz_126, so 54 columns in two blocks of 27.
            Sql("ALTER TABLE PlatzDat ADD Distanz_" & i \ 27 & i Mod 27 & " int")
        Next
        Sql("UPDATE AnzeigeDat set Version = 4800 WHERE Version > 0")
        ' A failed step makes Initialisiere return False.
        Assert.False(Initialisiere())
        Assert.Equal(4801, CInt(Werte("SELECT Version FROM AnzeigeDat WHERE Version > 0", "Version").Single()))
        ' Step 5210 fails on the TeamFile table that already exists: the labels keep their values.
        Sql("INSERT INTO Labeldat (LabelName, Zwischen, Rechts, Oben) VALUES ('Etikett', 1, 2, 3)")
        Sql("UPDATE AnzeigeDat set Version = 5200 WHERE Version > 0")
        Assert.False(Initialisiere())
        ' Oben keeps its value 3 after the failed step.
        Assert.Equal(3, CInt(Werte("SELECT Oben FROM Labeldat", "Oben").Single()))
    End Sub
End Class
