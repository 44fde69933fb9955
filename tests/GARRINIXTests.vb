Imports Xunit
Imports OfficeStandIn
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

Public Class GARRINIXTests
    ' PowerPoint loads the add-in (its ThisAddIn joined from the Word one); the client answers
    ' "open to view" (DVVF): the presentation opens as an untitled copy and only Save stays on.
    <Fact>
    Public Sub ViewReplyOpensAnUntitledCopy()
        Dim app As PowerPoint.Application = GARRINIXTests.App
        Dim addIn As GARRINIX.ThisAddIn = Loaded()
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests", "Deck.pptx")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "deck")

        Dim open As Integer = app.Presentations.Count
        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVVF|1|" & file & "|DV000003|NEW")
        Assert.Equal(open + 1, app.Presentations.Count)
        Assert.Equal("Deck", app.ActivePresentation.Name)
        Assert.Equal("", app.ActivePresentation.Path)
        Assert.Equal("btnSave+ btnCheckin- btnUndochkout- btnSaveasNew- btnCheckout+ btnView+", String.Join(" ", ribbon.Buttons.Select(Function(b) b.Name & If(b.Enabled, "+", "-"))))
    End Sub

    ' Undo check-out of one presentation, then the user closes another checked-out presentation: the close
    ' checks that one in (ADCI). The client's window is not found, so the add-in asks to start it
    ' (answered Yes, the client started is ended); "LIn" is set as the client's login sets it.
    <Fact>
    Public Sub CloseAfterAnUndoChecksTheOtherPresentationIn()
        Dim addIn As GARRINIX.ThisAddIn = Loaded()
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests")
        Dim undone As String = IO.Path.Combine(dir, "Draft.pptx"), kept As String = IO.Path.Combine(dir, "Minutes.pptx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(undone, "draft") : IO.File.WriteAllText(kept, "minutes")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & undone & "|DV000004|0||NEW")
            AppIpcTests.Acting(Sub() addIn.UndoCheckoutFile(), New Dictionary(Of String, Action(Of Form)))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & kept & "|DV000005|0||NEW")
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & kept & "?DV000005?SV?ZENVAVAN_TO_POWERPOINT", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' The user closes a checked-out presentation and answers No to starting the client: it closes
    ' without a check-in, and a later close of another checked-out presentation checks that one in.
    <Fact>
    Public Sub CloseAnsweredNoClosesAndALaterCloseChecksIn()
        Dim addIn As GARRINIX.ThisAddIn = Loaded()
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests")
        Dim declined As String = IO.Path.Combine(dir, "Memo.pptx"), later As String = IO.Path.Combine(dir, "Agenda.pptx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(declined, "memo") : IO.File.WriteAllText(later, "agenda")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & declined & "|DV000006|0||NEW")
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)) From {{"MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No}})
            Assert.Empty(App.Presentations.Cast(Of PowerPoint.Presentation)().Where(Function(d) d.FullName = declined))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & later & "|DV000007|0||NEW")
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & later & "?DV000007?SV?ZENVAVAN_TO_POWERPOINT", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out presentations are open and the user closes the active one, which is checked in:
    ' the other, now active, stays checked out, so closing it checks it in too.
    <Fact>
    Public Sub ClosingOneLeavesTheOtherCheckedOut()
        Dim addIn As GARRINIX.ThisAddIn = Loaded()
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests")
        Dim first As String = IO.Path.Combine(dir, "Report.pptx"), second As String = IO.Path.Combine(dir, "Letter.pptx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(first, "report") : IO.File.WriteAllText(second, "letter")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & first & "|DV000008|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & second & "|DV000009|0||NEW")
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal(first, App.ActivePresentation.FullName)
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & first & "?DV000008?SV?ZENVAVAN_TO_POWERPOINT", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out presentations are open and the user closes the one that is not active, as
    ' PowerPoint does for each open presentation on exit: that presentation is checked in and closed, and the
    ' active one stays open.
    <Fact>
    Public Sub ClosingAnInactivePresentationChecksThatOneIn()
        Dim addIn As GARRINIX.ThisAddIn = Loaded()
        Dim ribbon As New GARRINIX.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "GARRINIXTests")
        Dim closing As String = IO.Path.Combine(dir, "Quote.pptx"), active As String = IO.Path.Combine(dir, "Order.pptx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(closing, "quote") : IO.File.WriteAllText(active, "order")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & closing & "|DV000010|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & active & "|DV000011|0||NEW")
            AppIpcTests.Acting(Sub() App.Presentations.Cast(Of PowerPoint.Presentation)().First(Function(d) d.FullName = closing).Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & closing & "?DV000010?SV?ZENVAVAN_TO_POWERPOINT", AppIpcTests.Sent(addIn.clsSendDVIPC))
            Assert.Equal(active, App.ActivePresentation.FullName)
            AppIpcTests.Acting(Sub() App.ActivePresentation.Close(), New Dictionary(Of String, Action(Of Form)))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Windows hands the receiver window WM_DESTROY when it is destroyed (its Dispose): no message
    ' box comes up.
    <Fact>
    Public Sub DestroyMessageShowsNoBox()
        Assert.Empty(TelleLioTests.BoxesOnDestroy(New GARRINIX.clsReceiveIPC()))
    End Sub

    ' PowerPoint loads an add-in once in a process (Globals.ThisAddIn is set once): the tests share it.
    Friend Shared ReadOnly App As New PowerPoint.Application()
    Private Shared addIn As GARRINIX.ThisAddIn
    Friend Shared Function Loaded() As GARRINIX.ThisAddIn
        If addIn Is Nothing Then
            addIn = New GARRINIX.ThisAddIn()
            VstoRuntime.Load(addIn, App)
        End If
        Return addIn
    End Function
End Class
