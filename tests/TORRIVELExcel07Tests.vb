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

    ' Undo check-out of one workbook, then the user closes another checked-out workbook: the close
    ' checks that one in (ADCI). The client's window is not found, so the add-in asks to start it
    ' (answered Yes, the client started is ended); "LIn" is set as the client's login sets it.
    <Fact>
    Public Sub CloseAfterAnUndoChecksTheOtherWorkbookIn()
        Dim addIn As TORRIVELExcel07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELExcel07Tests")
        Dim undone As String = IO.Path.Combine(dir, "Draft.xlsx"), kept As String = IO.Path.Combine(dir, "Minutes.xlsx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(undone, "draft") : IO.File.WriteAllText(kept, "minutes")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & undone & "|DV000004|0||NEW")
            AppIpcTests.Acting(Sub() addIn.UndoCheckoutFile(), New Dictionary(Of String, Action(Of Form)))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & kept & "|DV000005|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
            Dim sent As Reflection.FieldInfo = GetType(DVProIPC.clsDVIPC).GetField("messageADDIN", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.Equal("ADCI?" & kept & "?DV000005?SV?ZENVAVAN_TO_EXCEL", CStr(sent.GetValue(addIn.clsSendDVIPC)))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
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
