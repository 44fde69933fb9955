Imports Xunit
Imports OfficeStandIn
Imports Excel = Microsoft.Office.Interop.Excel

Public Class TORRIVELExcel07Tests
    ' Excel loads the add-in; a new workbook is saved and the client answers the save (DVSV): the
    ' add-in saves the workbook where the vault keeps it and turns the ribbon to Check in / Undo /
    ' Save as new; a reply for a workbook that is not open changes nothing.
    <Fact>
    Public Sub SaveReplySavesTheWorkbookIntoTheVault()
        Dim app As Excel.Application = TORRIVELExcel07Tests.App
        Dim addIn As TORRIVELExcel07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELExcel07Tests")
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)
        Dim book As Excel.Workbook = app.Workbooks.Add()
        book.SaveAs(IO.Path.Combine(dir, "Budget.xlsx"))
        Dim vault As String = IO.Path.Combine(dir, "Vault", "Budget.xlsx")

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVSV|" & IO.Path.Combine(dir, "Other.xlsx") & "|" & vault & "|DV000007|1|SV")
        Assert.False(IO.File.Exists(vault))

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVSV|" & book.FullName & "|" & vault & "|DV000007|1|SV")
        Assert.Equal(vault, app.ActiveWorkbook.FullName)
        Assert.True(IO.File.Exists(vault))
        Assert.Equal("btnSave- btnCheckin+ btnUndochkout+ btnSaveasNew+ btnCheckout+ btnView+", String.Join(" ", ribbon.Buttons.Select(Function(b) b.Name & If(b.Enabled, "+", "-"))))
    End Sub

    ' Windows hands the receiver window WM_DESTROY when it is destroyed (its Dispose): no message
    ' box comes up.
    <Fact>
    Public Sub DestroyMessageShowsNoBox()
        Assert.Empty(TelleLioTests.BoxesOnDestroy(New TORRIVELExcel07.clsReceiveIPC()))
    End Sub

    ' Excel loads an add-in once in a process (Globals.ThisAddIn is set once): the tests share it.
    Friend Shared ReadOnly App As New Excel.Application()
    Private Shared addIn As TORRIVELExcel07.ThisAddIn
    Friend Shared Function Loaded() As TORRIVELExcel07.ThisAddIn
        If addIn Is Nothing Then
            addIn = New TORRIVELExcel07.ThisAddIn()
            VstoRuntime.Load(addIn, App)
        End If
        Return addIn
    End Function
End Class
