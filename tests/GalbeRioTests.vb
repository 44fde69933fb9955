Imports Xunit
Imports GalbeRio

Public Class GalbeRioTests
    ' The name check the client runs on every new cabinet, folder and file name.
    <Fact>
    Public Sub CheckstringFlagsForbiddenCharactersAndDots()
        Dim forbidden As String = "\/:*?""<>|"
        Assert.False(Checkstring("Invoices 2026", forbidden))
        Assert.True(Checkstring("a*b", forbidden))
        Assert.True(Checkstring(".hidden", forbidden))
        Assert.True(Checkstring("x]y", "]"))
    End Sub
End Class
