' Loads one settings record from the Einstellungen table into the shared Einstellung structure,
' keyed by AlteFileNr and AlteTurnierNr. If no record exists, it first inserts a default row whose
' values depend on Datum. When neueTurnierNr is 0 or more, it then copies that record to another
' tournament number through the scratch table Trashneu. The read and copy stages share the class's
' command and dataReader, so each reader is closed before command runs its next statement, and the
' copy inserts go through commandC. Option Strict Off lets the Object values from the reader be
' converted to the structure's field types at run time.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic

Partial Class Dateienmanager
#Region "Einstellungen der Vereine übernehmen"

    ''' <summary>
    ''' Datum is used only to choose the default set when no row exists, and it is compared as text.
    ''' A negative neueTurnierNr, such as -1, skips the copy stage, so the call only reads or
    ''' creates the row.
    ''' </summary>
    Public Sub holeEinstellungen(ByVal Datum As String, ByVal AlteFileNr As Integer, ByVal AlteTurnierNr As Integer, ByVal neueTurnierNr As Integer)
        Dim sqlString As String

        ' The key values are concatenated into the SQL text as numbers. The copy stage's SELECT
        ' INTO below uses the same FileNr and TurnierNr pair.
        sqlString = "Select * FROM Einstellungen WHERE FileNr = " & AlteFileNr & " and TurnierNr = " & AlteTurnierNr & ""

        command.CommandText = sqlString
        dataReader = command.ExecuteReader()

        ' If several rows match, each pass overwrites Einstellung, so the last row read is the one
        ' that stays.
        If dataReader.HasRows Then
            While dataReader.Read
                ' ReDim without Preserve creates fresh six-element arrays with indices 0 to 5,
                ' matching the _1 to _6 column suffixes. Index i holds column i+1, so Klasse(0)
                ' comes from Klasse_1 and Klasse(5) from Klasse_6.
                ReDim Einstellung.Klasse(5)
                ReDim Einstellung.BZdown18(5)
                ReDim Einstellung.BZup18(5)
                ReDim Einstellung.BZdown9(5)
                ReDim Einstellung.BZup9(5)
                ReDim Einstellung.Überspielung(5)
                ReDim Einstellung.Unterspielung(5)

                ' Item returns an Object that is converted to the field's type at run time. A
                ' column name the reader does not know raises IndexOutOfRangeException from the
                ' reader.
                Einstellung.HandiMax = dataReader.Item("Handimax")
                Einstellung.StammMax = dataReader.Item("Stammmax")
                Einstellung.Klasse(0) = dataReader.Item("Klasse_1")
                Einstellung.Klasse(1) = dataReader.Item("Klasse_2")
                Einstellung.Klasse(2) = dataReader.Item("Klasse_3")
                Einstellung.Klasse(3) = dataReader.Item("Klasse_4")
                Einstellung.Klasse(4) = dataReader.Item("Klasse_5")
                Einstellung.Klasse(5) = dataReader.Item("Klasse_6")
                Einstellung.BZdown18(0) = dataReader.Item("BZ18_unten_1")
                Einstellung.BZdown18(1) = dataReader.Item("BZ18_unten_2")
                Einstellung.BZdown18(2) = dataReader.Item("BZ18_unten_3")
                Einstellung.BZdown18(3) = dataReader.Item("BZ18_unten_4")
                Einstellung.BZdown18(4) = dataReader.Item("BZ18_unten_5")
                Einstellung.BZdown18(5) = dataReader.Item("BZ18_unten_6")
                Einstellung.BZup18(0) = dataReader.Item("BZ18_oben_1")
                Einstellung.BZup18(1) = dataReader.Item("BZ18_oben_2")
                Einstellung.BZup18(2) = dataReader.Item("BZ18_oben_3")
                Einstellung.BZup18(3) = dataReader.Item("BZ18_oben_4")
                Einstellung.BZup18(4) = dataReader.Item("BZ18_oben_5")
                Einstellung.BZup18(5) = dataReader.Item("BZ18_oben_6")
                Einstellung.BZdown9(0) = dataReader.Item("BZ9_unten_1")
                Einstellung.BZdown9(1) = dataReader.Item("BZ9_unten_2")
                Einstellung.BZdown9(2) = dataReader.Item("BZ9_unten_3")
                Einstellung.BZdown9(3) = dataReader.Item("BZ9_unten_4")
                Einstellung.BZdown9(4) = dataReader.Item("BZ9_unten_5")
                Einstellung.BZdown9(5) = dataReader.Item("BZ9_unten_6")
                Einstellung.BZup9(0) = dataReader.Item("BZ9_oben_1")
                Einstellung.BZup9(1) = dataReader.Item("BZ9_oben_2")
                Einstellung.BZup9(2) = dataReader.Item("BZ9_oben_3")
                Einstellung.BZup9(3) = dataReader.Item("BZ9_oben_4")
                Einstellung.BZup9(4) = dataReader.Item("BZ9_oben_5")
                Einstellung.BZup9(5) = dataReader.Item("BZ9_oben_6")
                Einstellung.Überspielung(0) = dataReader.Item("Überspielung_1")
                Einstellung.Überspielung(1) = dataReader.Item("Überspielung_2")
                Einstellung.Überspielung(2) = dataReader.Item("Überspielung_3")
                Einstellung.Überspielung(3) = dataReader.Item("Überspielung_4")
                Einstellung.Überspielung(4) = dataReader.Item("Überspielung_5")
                Einstellung.Überspielung(5) = dataReader.Item("Überspielung_6")
                Einstellung.Unterspielung(0) = dataReader.Item("Unterspielung_1")
                Einstellung.Unterspielung(1) = dataReader.Item("Unterspielung_2")
                Einstellung.Unterspielung(2) = dataReader.Item("Unterspielung_3")
                Einstellung.Unterspielung(3) = dataReader.Item("Unterspielung_4")
                Einstellung.Unterspielung(4) = dataReader.Item("Unterspielung_5")
                Einstellung.Unterspielung(5) = dataReader.Item("Unterspielung_6")
                ' The six low/high pairs are read in the same column order that every insert in
                ' this method uses.
                Einstellung.Vierer_low = dataReader.Item("Vierer_low")
                Einstellung.Vierer_high = dataReader.Item("Vierer_high")
                Einstellung.Vierball_low = dataReader.Item("Vierball_low")
                Einstellung.Vierball_high = dataReader.Item("Vierball_high")
                Einstellung.Chapman_low = dataReader.Item("Chapman_low")
                Einstellung.Chapman_high = dataReader.Item("Chapman_high")
                Einstellung.Aggregat_low = dataReader.Item("Aggregat_low")
                Einstellung.Aggregat_high = dataReader.Item("Aggregat_high")
                Einstellung.Auswahl_low = dataReader.Item("Auswahl_low")
                Einstellung.Auswahl_high = dataReader.Item("Auswahl_high")
                Einstellung.Australien_low = dataReader.Item("Australien_low")
                Einstellung.Australien_high = dataReader.Item("Australien_high")
            End While
            ' The reader is closed here so command is free for the copy stage below.
            dataReader.Close()
        Else
            ' The reader must be closed before command runs one of the INSERT statements in the
            ' Select Case.
            dataReader.Close()
            ' Datum is compared as a string, which orders correctly only for equal-width
            ' year-month-day digit text like the literals. For example, "20120615" fails the first
            ' case and passes the second, and anything after "20151231" falls to Case Else. The
            ' first matching case wins, so the cases must stay in ascending order.
            Select Case Datum
                Case Is <= "20101231"
                    ' Values match the column list position by position: FileNr, TurnierNr,
                    ' Handimax, Stammmax, six Klasse, then six each of BZ18_unten, BZ18_oben,
                    ' BZ9_unten, BZ9_oben, Überspielung and Unterspielung, then the six low/high
                    ' pairs. Adding a column means changing every insert in this method together.
                    command.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, " & _
                                                "BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, " & _
                                                "BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, " & _
                                                "Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, " & _
                                                "Auswahl_high, Australien_low, Australien_high) Values (" & AlteFileNr & ", " & AlteTurnierNr & ", 540, 360, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 31, 0, 36, 36, 36, 36, 36, 36, -1, -1, 35, 34, 33, 0, -1, -1, 36, 36, 36, 36, 1, 1, 1, 1, 2, 0, 1, 2, 3, 4, 5, " & _
                                                "10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
                    command.ExecuteNonQuery()

                Case Is <= "20151231"
                    ' This set differs from the first only in BZ9_unten_2 (35 instead of -1) and
                    ' BZ9_oben_2 (36 instead of -1).
                    command.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, " & _
                                                "BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, " & _
                                                "BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, " & _
                                                "Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, " & _
                                                "Auswahl_high, Australien_low, Australien_high) Values (" & AlteFileNr & ", " & AlteTurnierNr & ", 540, 360, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 31, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 33, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 2, 0, 1, 2, 3, 4, 5, " & _
                                                "10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
                    command.ExecuteNonQuery()

                Case Else
                    ' This set differs from the second in Stammmax (265 instead of 360) and in
                    ' BZ18_unten_5, BZ9_unten_5 and Überspielung_5, which are 0 here.
                    command.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, " & _
                                                "BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, " & _
                                                "BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, " & _
                                                "Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, " & _
                                                "Auswahl_high, Australien_low, Australien_high) Values (" & AlteFileNr & ", " & AlteTurnierNr & ", 540, 265, 44, 114, 184, 264, 360, 540, 35, 34, 33, 32, 0, 0, 36, 36, 36, 36, 36, 36, -1, 35, 35, 34, 0, 0, -1, 36, 36, 36, 36, 36, 1, 1, 1, 1, 0, 0, 1, 2, 3, 4, 5, " & _
                                                "10, 50, 50, 100, 100, 50, 50, 100, 100, 60, 40, 100, 100)"
                    command.ExecuteNonQuery()
            End Select

        End If


        ' The copy stage runs for any neueTurnierNr of 0 or more. It copies the row that the first
        ' stage read or just inserted.
        If neueTurnierNr > -1 Then

            ' Kille_Trash is called with the scratch table's name before the SELECT INTO that
            ' creates Trashneu as a new table.
            Kille_Trash("Trashneu")

            ' The snapshot keeps the source values outside Einstellungen. This matters when
            ' Val(File) equals AlteFileNr and neueTurnierNr equals AlteTurnierNr, because the
            ' DELETE below would otherwise remove the source row before it is copied.
            command.CommandText = "SELECT * INTO Trashneu FROM Einstellungen WHERE FileNr = " & AlteFileNr & " and TurnierNr = " & AlteTurnierNr & ""
            command.ExecuteNonQuery()

            command.CommandText = "SELECT TurnierNr FROM Trashneu"
            dataReader = command.ExecuteReader
            ' With no snapshot row there is nothing to copy, so the method returns before any
            ' target settings are deleted.
            If Not dataReader.HasRows Then
                dataReader.Close()
                Exit Sub
            End If
            dataReader.Close()

            ' The target file comes from Val(File), not AlteFileNr, so the copy can land in a
            ' different file; Val reads the leading numeric part of File's text. Deleting first
            ' means the target pair holds only the copied rows afterwards.
            command.CommandText = "DELETE * FROM Einstellungen WHERE FileNr = " & Val(File) & " and TurnierNr = " & neueTurnierNr & ""
            command.ExecuteNonQuery()

            command.CommandText = "SELECT * FROM Trashneu"
            dataReader = command.ExecuteReader

            ' Each Trashneu row becomes one insert. The target keys replace the old ones, and
            ' every other column is copied in column-list order.
            While dataReader.Read
                ' commandC runs the inserts because command is tied to the reader that is still
                ' open over Trashneu.
                commandC.CommandText = "Insert into Einstellungen(FileNr, TurnierNr, Handimax, Stammmax, Klasse_1, Klasse_2, Klasse_3, Klasse_4, Klasse_5, Klasse_6, BZ18_unten_1, BZ18_unten_2, BZ18_unten_3, BZ18_unten_4, BZ18_unten_5, BZ18_unten_6, " & _
                                            "BZ18_oben_1, BZ18_oben_2, BZ18_oben_3, BZ18_oben_4, BZ18_oben_5, BZ18_oben_6, BZ9_unten_1, BZ9_unten_2, BZ9_unten_3, BZ9_unten_4, BZ9_unten_5, BZ9_unten_6, BZ9_oben_1, " & _
                                            "BZ9_oben_2, BZ9_oben_3, BZ9_oben_4, BZ9_oben_5, BZ9_oben_6, Überspielung_1, Überspielung_2, Überspielung_3, Überspielung_4, Überspielung_5, Überspielung_6, Unterspielung_1, Unterspielung_2, " & _
                                            "Unterspielung_3, Unterspielung_4, Unterspielung_5, Unterspielung_6, Vierer_low, Vierer_high, Vierball_low, Vierball_high, Chapman_low, Chapman_high, Aggregat_low, Aggregat_high, Auswahl_low, " & _
                                            "Auswahl_high, Australien_low, Australien_high) Values (" & Val(File) & ", " & neueTurnierNr & ", " & dataReader.Item("Handimax") & ", " & dataReader.Item("Stammmax") & ", " & dataReader.Item("Klasse_1") & ", " & dataReader.Item("Klasse_2") & ", " & _
                                            dataReader.Item("Klasse_3") & ", " & dataReader.Item("Klasse_4") & ", " & dataReader.Item("Klasse_5") & ", " & dataReader.Item("Klasse_6") & ", " & dataReader.Item("BZ18_unten_1") & ", " & dataReader.Item("BZ18_unten_2") & ", " & _
                                            dataReader.Item("BZ18_unten_3") & ", " & dataReader.Item("BZ18_unten_4") & ", " & dataReader.Item("BZ18_unten_5") & ", " & dataReader.Item("BZ18_unten_6") & ", " & dataReader.Item("BZ18_oben_1") & ", " & dataReader.Item("BZ18_oben_2") & ", " & _
                                            dataReader.Item("BZ18_oben_3") & ", " & dataReader.Item("BZ18_oben_4") & ", " & dataReader.Item("BZ18_oben_5") & ", " & dataReader.Item("BZ18_oben_6") & ", " & dataReader.Item("BZ9_unten_1") & ", " & dataReader.Item("BZ9_unten_2") & ", " & _
                                            dataReader.Item("BZ9_unten_3") & ", " & dataReader.Item("BZ9_unten_4") & ", " & dataReader.Item("BZ9_unten_5") & ", " & dataReader.Item("BZ9_unten_6") & ", " & dataReader.Item("BZ9_oben_1") & ", " & dataReader.Item("BZ9_oben_2") & ", " & _
                                            dataReader.Item("BZ9_oben_3") & ", " & dataReader.Item("BZ9_oben_4") & ", " & dataReader.Item("BZ9_oben_5") & ", " & dataReader.Item("BZ9_oben_6") & ", " & dataReader.Item("Überspielung_1") & ", " & dataReader.Item("Überspielung_2") & ", " & _
                                            dataReader.Item("Überspielung_3") & ", " & dataReader.Item("Überspielung_4") & ", " & dataReader.Item("Überspielung_5") & ", " & dataReader.Item("Überspielung_6") & ", " & dataReader.Item("Unterspielung_1") & ", " & dataReader.Item("Unterspielung_2") & ", " & _
                                            dataReader.Item("Unterspielung_3") & ", " & dataReader.Item("Unterspielung_4") & ", " & dataReader.Item("Unterspielung_5") & ", " & dataReader.Item("Unterspielung_6") & ", " & dataReader.Item("Vierer_low") & ", " & dataReader.Item("Vierer_high") & ", " & _
                                            dataReader.Item("Vierball_low") & ", " & dataReader.Item("Vierball_high") & ", " & dataReader.Item("Chapman_low") & ", " & dataReader.Item("Chapman_high") & ", " & dataReader.Item("Aggregat_low") & ", " & dataReader.Item("Aggregat_high") & ", " & _
                                            dataReader.Item("Auswahl_low") & ", " & dataReader.Item("Auswahl_high") & ", " & dataReader.Item("Australien_low") & ", " & dataReader.Item("Australien_high") & ")"
                commandC.ExecuteNonQuery()

            End While

            ' The reader is closed after the loop so command and dataReader are free for the next
            ' statement that uses them.
            dataReader.Close()

        End If

    End Sub

#End Region


End Class
