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
End Class
