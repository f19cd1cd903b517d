Imports Xunit

Public Class StartTests
    Inherits ProgrammTest

    <Fact>
    Public Sub Start_setzt_Pfade_Sprache_Einstellungen_und_bleibt_Demoversion()
        Assert.Equal(Programmordner & "/", UrPfad.Replace("\", "/"))
        Assert.True(System.IO.Directory.Exists(TempO))
        Assert.Equal("D", Sprache)
        Assert.NotNull(reader)
        Assert.False(String.IsNullOrEmpty(res("115")))
        Assert.NotNull(Einstellung.Klasse)
        Assert.NotNull(Eigner)
        Assert.True(DemoVers)
        Assert.True(System.IO.File.Exists(TempO & "/SiegerNeu.docx"))
    End Sub
End Class
