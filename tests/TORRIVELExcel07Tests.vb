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

    ' Undo check-out of one workbook with unsaved edits closes it without saving them (no prompt),
    ' then the user closes another checked-out workbook: the close checks that one in (ADCI). The
    ' client's window is not found, so the add-in asks to start it (answered Yes, the client
    ' started is ended); "LIn" is set as the client's login sets it.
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
            App.ActiveWorkbook.Content = Text.Encoding.UTF8.GetBytes("edited") : App.ActiveWorkbook.Saved = False
            AppIpcTests.Acting(Sub() addIn.UndoCheckoutFile(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("draft", IO.File.ReadAllText(undone))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & kept & "|DV000005|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & kept & "?DV000005?SV?ZENVAVAN_TO_EXCEL", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' The user closes a checked-out workbook and answers No to starting the client: it closes
    ' without a check-in, and a later close of another checked-out workbook checks that one in.
    <Fact>
    Public Sub CloseAnsweredNoClosesAndALaterCloseChecksIn()
        Dim addIn As TORRIVELExcel07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELExcel07Tests")
        Dim declined As String = IO.Path.Combine(dir, "Memo.xlsx"), later As String = IO.Path.Combine(dir, "Agenda.xlsx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(declined, "memo") : IO.File.WriteAllText(later, "agenda")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & declined & "|DV000006|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)) From {{"MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No}})
            Assert.Empty(App.Workbooks.Cast(Of Excel.Workbook)().Where(Function(d) d.FullName = declined))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & later & "|DV000007|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & later & "?DV000007?SV?ZENVAVAN_TO_EXCEL", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out workbooks are open and the user closes the active one, which is checked in:
    ' the other, now active, stays checked out, so closing it checks it in too.
    <Fact>
    Public Sub ClosingOneLeavesTheOtherCheckedOut()
        Dim addIn As TORRIVELExcel07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELExcel07Tests")
        Dim first As String = IO.Path.Combine(dir, "Report.xlsx"), second As String = IO.Path.Combine(dir, "Letter.xlsx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(first, "report") : IO.File.WriteAllText(second, "letter")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & first & "|DV000008|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & second & "|DV000009|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal(first, App.ActiveWorkbook.FullName)
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & first & "?DV000008?SV?ZENVAVAN_TO_EXCEL", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out workbooks are open and the user closes the one that is not active, as
    ' Excel does for each open workbook on exit: that workbook is checked in and closed, and the
    ' active one stays open.
    <Fact>
    Public Sub ClosingAnInactiveWorkbookChecksThatOneIn()
        Dim addIn As TORRIVELExcel07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELExcel07Tests")
        Dim closing As String = IO.Path.Combine(dir, "Quote.xlsx"), active As String = IO.Path.Combine(dir, "Order.xlsx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(closing, "quote") : IO.File.WriteAllText(active, "order")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & closing & "|DV000010|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & active & "|DV000011|0||NEW")
            AppIpcTests.Acting(Sub() App.Workbooks.Cast(Of Excel.Workbook)().First(Function(d) d.FullName = closing).Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & closing & "?DV000010?SV?ZENVAVAN_TO_EXCEL", AppIpcTests.Sent(addIn.clsSendDVIPC))
            Assert.Equal(active, App.ActiveWorkbook.FullName)
            AppIpcTests.Acting(Sub() App.ActiveWorkbook.Close(), New Dictionary(Of String, Action(Of Form)))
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
