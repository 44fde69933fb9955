Imports Xunit
Imports OfficeStandIn
Imports Word = Microsoft.Office.Interop.Word

Public Class TORRIVELWord07Tests
    ' Word loads the add-in; the client answers a check-out (DVCO): the add-in opens the checked-out
    ' document in Word, and the ribbon turns to Check in / Undo check-out / Save as new; a repeated
    ' answer for a document already open ("ALLREADYCHECKOUT") opens no second copy; the client's undo
    ' (DVUC) turns the ribbon back to Save.
    <Fact>
    Public Sub CheckOutReplyOpensTheDocumentAndTurnsTheRibbon()
        Dim addIn As TORRIVELWord07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        ribbon.OnLoad()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELWord07Tests", "Plan.docx")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "plan")

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & file & "|DV000002|0||NEW")
        Assert.Equal(file, App.ActiveDocument.FullName)
        Assert.Equal("btnSave- btnCheckin+ btnUndochkout+ btnSaveasNew+ btnCheckout+ btnView+", State(ribbon))
        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & file & "|DV000002|0||ALLREADYCHECKOUT")
        Assert.Single(App.Documents.Cast(Of Word.Document)().Where(Function(d) d.FullName = file))

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVUC|1|" & file)
        Assert.Equal("btnSave+ btnCheckin- btnUndochkout- btnSaveasNew+ btnCheckout+ btnView+", State(ribbon))
    End Sub

    ' Windows hands the receiver window WM_DESTROY when it is destroyed (its Dispose): no message
    ' box comes up.
    <Fact>
    Public Sub DestroyMessageShowsNoBox()
        Assert.Empty(TelleLioTests.BoxesOnDestroy(New TORRIVELWord07.clsReceiveIPC()))
    End Sub

    ' Word loads an add-in once in a process (Globals.ThisAddIn is set once): the tests share it.
    Friend Shared ReadOnly App As New Word.Application()
    Private Shared addIn As TORRIVELWord07.ThisAddIn
    Friend Shared Function Loaded() As TORRIVELWord07.ThisAddIn
        If addIn Is Nothing Then
            addIn = New TORRIVELWord07.ThisAddIn()
            VstoRuntime.Load(addIn, App)
        End If
        Return addIn
    End Function

    Private Shared Function State(ByVal ribbon As Microsoft.Office.Tools.Ribbon.OfficeRibbon) As String
        Return String.Join(" ", ribbon.Buttons.Select(Function(b) b.Name & If(b.Enabled, "+", "-")))
    End Function
End Class
