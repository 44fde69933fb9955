Imports Xunit
Imports OfficeStandIn
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class TelleLioTests
    ' Outlook loads the add-in (its toolbar menu is built); a new mail is open and the client
    ' answers "attach from vault" (DVAF) with two files: both are attached to the open mail.
    <Fact>
    Public Sub AttachReplyAddsTheVaultFilesToTheOpenMail()
        Dim app As New Outlook.Application()
        app.Explorer = New Outlook.Explorer()
        Dim addIn As New TelleLio.ThisAddIn()
        VstoRuntime.Load(addIn, app)
        Assert.NotNull(app.Explorer.CommandBars("Standard").FindControl(Tag:="Docsvault Toolbar"))
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TelleLioTests") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(dir & "a.pdf", "a")
        IO.File.WriteAllText(dir & "b.txt", "b")
        Dim draft As New Outlook.MailItem With {.Subject = "Draft"}
        app.Inspectors.Add(draft)

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVAF|1|" & dir & "|<a.pdf<b.txt")
        Assert.Equal({"a.pdf", "b.txt"}, draft.Attachments.Cast(Of Outlook.Attachment)().Select(Function(a) a.FileName).ToArray())
        VstoRuntime.Unload(addIn)
    End Sub
End Class
