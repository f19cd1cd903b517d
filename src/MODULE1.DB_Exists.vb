' Reports whether the table named by Datei has rows, filtered by the numeric value of File and
' optionally TurnierNr, running the query through the shared commandC.
Imports VB = Microsoft.VisualBasic

Partial Module MODULE1

	Public Function DB_Exists(ByVal Datei As String, Optional ByVal TurnierNr As Integer = -1) As Boolean
		Dim myReader As OleDb.OleDbDataReader
		
        ' The comparison ignores case, and platzdat is checked with no FileNr filter.
        If LCase(Datei) = "platzdat" Then
            commandC.CommandText = "Select Name from " & Datei & ""
        ElseIf TurnierNr = -1 Then 
            commandC.CommandText = "Select * from " & Datei & " where FileNr = " & Val(File)
        Else
            commandC.CommandText = "Select * from " & Datei & " where FileNr = " & Val(File) & " and TurnierNr = " & TurnierNr & ""
        End If
		
		myReader = commandC.ExecuteReader()
		
        ' With no rows, the result stays at its default of False.
        If myReader.HasRows Then DB_Exists = True

		myReader.Close()
	End Function
	
End Module
