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

    ' A list of special characters that starts with a caret, or holds a hyphen between two others,
    ' flags those characters only: plain text passes.
    <Fact>
    Public Sub CheckstringTakesACaretAndAHyphenAsListedCharacters()
        Assert.False(Checkstring("Invoices 2026", "^&|:"))
        Assert.False(Checkstring("Invoices 2026", "!-?"))
        Assert.True(Checkstring("a^b", "^&|:"))
        Assert.True(Checkstring("a-b", "!-?"))
    End Sub

    ' A send that fails (no mail server at the port) returns the error and lets go of the
    ' attachment: the file can be written again.
    <Fact>
    Public Sub AFailedSendLetsGoOfTheAttachment()
        Dim attachment As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(attachment, "attachment")
        Dim result As String = clsSendEmail.SendEmail("to@example.com", "", "", "from@example.com", "Subject", "Body", New ArrayList From {attachment}, "127.0.0.1", "1", "user", "pwd", False)
        Assert.NotEqual("", result)
        IO.File.WriteAllText(attachment, "changed")
        IO.File.Delete(attachment)
    End Sub
End Class
