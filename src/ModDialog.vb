Module ModDialog
    ''' <summary>
    ''' Reports the error held in Err, naming the module and routine where it occurred.
    ''' </summary>
    Sub WriteErr(ByVal Modul As String, ByVal Prozedur As String)
        Dim Message As String = Modul & "." & Prozedur & ": " & Err.Description()
        Err.Clear()
        Call MsgBox(Message, 16, "Master of Tournaments©")
    End Sub
End Module
