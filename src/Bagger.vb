' Tests for a column by running a SELECT through the shared command; any error skips the True
' assignment and leaves False.
Partial Class Bagger


    Dim DB_Neu As Boolean
    Dim TxtL As Int16
    Dim TxtB As Single
    Private Function DB_Colmne_Exists(ByVal Table As String, ByVal Colmne As String) As Boolean
        On Error GoTo ErrorHandler
        command.CommandText = "SELECT " & Colmne & " FROM " & Table & ""
        command.ExecuteNonQuery()
        DB_Colmne_Exists = True
ErrorHandler:
    End Function
End Class
