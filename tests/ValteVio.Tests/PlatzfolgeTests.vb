Imports Xunit

<Collection("Programm")>
Public Class PlatzfolgeTests
    <Fact>
    Public Sub EnglischeNeunFolgeUndZurueck()
        ' Sprache is shared program state, and the "Programm" collection keeps this test from
        ' running alongside the other program tests.
        Sprache = "E"
        Assert.Equal("1. Nine·2. Nine", wandlePlatzfolge("1. Neun·2. Neun"))
        Assert.Equal("", wandlePlatzfolge("1. Neun·2. Neun", True))
        Assert.Equal("1. Neun·2. Neun", wandlePlatzfolgeRück("1. Nine·2. Nine"))
    End Sub
End Class
