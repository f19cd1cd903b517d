Imports Xunit

' Die Texte aus ValteVio.resx: Deutsch, und Englisch, wenn Divers.Kultur eine englische Kultur ist.
Public Class TexteTests
    Inherits ProgrammTest

    Private Shared Function Einstellungen() As FEinstellungen
        Dim F As FEinstellungen = ValteVio.My.MyProject.Forms.FEinstellungen
        F.Show()
        Return F
    End Function

    <Fact>
    Public Sub Beschriftungen_deutsch_und_nach_Kultur_englisch()
        Dim F As FEinstellungen = Einstellungen()
        Assert.Equal(reader.GetString("991"), F.Label15.Text)
        Assert.NotEqual(reader.GetString("991"), reader.GetString("991E"))
        F.Close()

        command.CommandText = "UPDATE Divers SET Kultur = 'en-GB'"
        command.ExecuteNonQuery()
        Assert.True(Programm.StarteProgramm())
        Assert.Equal("E", Sprache)
        F = Einstellungen()
        Assert.Equal(reader.GetString("991E"), F.Label15.Text)
        Assert.Equal(reader.GetString("108E"), F.Command1.Text)
        F.Close()
    End Sub

    ' Ein seit dem ersten Stand geschriebenes Fenster (FAlter) und der Titel von FStart holen ihre
    ' Texte wie die alten Fenster über res(): deutsch, nach Divers.Kultur = en-GB englisch.
    <Fact>
    Public Sub Neues_Fenster_deutsch_und_nach_Kultur_englisch()
        For Each Lng As String In {"", "E"}
            Dim F As FAlter = ValteVio.My.MyProject.Forms.FAlter
            F.Show()
            Assert.Equal(reader.GetString("145" & Lng), F.Text)
            Assert.Equal(reader.GetString("2044" & Lng), F.Label1.Text)
            Assert.Equal(reader.GetString("2045" & Lng), F.Command3.Text)
            Assert.Equal(reader.GetString("2046" & Lng), F.Grid1.Columns(1).HeaderText)
            F.Close()
            Programm.toolstripLabel1.Text = ""
            Programm.PrintCaption()
            Assert.Equal(TitelName & " - " & reader.GetString("2029" & Lng), Programm.Text)

            command.CommandText = "UPDATE Divers SET Kultur = 'en-GB'"
            command.ExecuteNonQuery()
            Assert.True(Programm.StarteProgramm())
        Next
        Assert.NotEqual(reader.GetString("2044"), reader.GetString("2044E"))
    End Sub
End Class
