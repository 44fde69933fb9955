Imports Xunit
Imports OfficeStandIn
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Public Class GARRINIXTests
    ' PowerPoint loads the add-in (its ThisAddIn joined from the Word one); the client answers
    ' "open to view" (DVVF): the presentation opens as an untitled copy and only Save stays on.
    <Fact>
    Public Sub ViewReplyOpensAnUntitledCopy()
        Dim app As New PowerPoint.Application()
        Dim addIn As New GARRINIX.ThisAddIn()
        VstoRuntime.Load(addIn, app)
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests", "Deck.pptx")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "deck")

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVVF|1|" & file & "|DV000003|NEW")
        Assert.Equal(1, app.Presentations.Count)
        Assert.Equal("Deck", app.ActivePresentation.Name)
        Assert.Equal("", app.ActivePresentation.Path)
        Assert.Equal("btnSave+ btnCheckin- btnUndochkout- btnSaveasNew- btnCheckout+ btnView+", String.Join(" ", ribbon.Buttons.Select(Function(b) b.Name & If(b.Enabled, "+", "-"))))
        VstoRuntime.Unload(addIn)
    End Sub
End Class
