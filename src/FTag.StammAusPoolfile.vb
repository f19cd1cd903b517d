' Reads the Stamm value of the Poolfile row matching the form's File and NR through the shared
' commandC, returning -100 when Pro is set.
Partial Class FTag
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code"

    Public Function StammAusPoolfile(ByVal NR As Short, Optional ByVal FreeNr As Short = 0) As Single
        Dim dr As OleDb.OleDbDataReader

        commandC.CommandText = "Select Stamm, Pro From Poolfile WHERE FileNr = " & Val(File) & " and Nr = " & NR & ""
        dr = commandC.ExecuteReader
        ' With no matching row the result stays 0, and with several rows the last one read
        ' decides.
        While dr.Read
            If (dr("Pro") = False) Then
                StammAusPoolfile = dr("Stamm")
            Else
                StammAusPoolfile = -100
            End If
        End While
        dr.Close()
    End Function
#End Region

End Class
