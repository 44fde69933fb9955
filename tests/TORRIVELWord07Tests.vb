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

    ' Undo check-out of one document with unsaved edits closes it without saving them (no prompt),
    ' then the user closes another checked-out document: the close checks that one in (ADCI). The
    ' client's window is not found, so the add-in asks to start it (answered Yes, the client
    ' started is ended); "LIn" is set as the client's login sets it.
    <Fact>
    Public Sub CloseAfterAnUndoChecksTheOtherDocumentIn()
        Dim addIn As TORRIVELWord07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELWord07Tests")
        Dim undone As String = IO.Path.Combine(dir, "Draft.docx"), kept As String = IO.Path.Combine(dir, "Minutes.docx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(undone, "draft") : IO.File.WriteAllText(kept, "minutes")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & undone & "|DV000004|0||NEW")
            App.ActiveDocument.Content = Text.Encoding.UTF8.GetBytes("edited") : App.ActiveDocument.Saved = False
            AppIpcTests.Acting(Sub() addIn.UndoCheckoutFile(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("draft", IO.File.ReadAllText(undone))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & kept & "|DV000005|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & kept & "?DV000005?SV?ZENVAVAN_TO_WORD", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' The user closes a checked-out document and answers No to starting the client: it closes
    ' without a check-in, and a later close of another checked-out document checks that one in.
    <Fact>
    Public Sub CloseAnsweredNoClosesAndALaterCloseChecksIn()
        Dim addIn As TORRIVELWord07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELWord07Tests")
        Dim declined As String = IO.Path.Combine(dir, "Memo.docx"), later As String = IO.Path.Combine(dir, "Agenda.docx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(declined, "memo") : IO.File.WriteAllText(later, "agenda")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & declined & "|DV000006|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)) From {{"MessageBoxForm", Sub(f) f.DialogResult = DialogResult.No}})
            Assert.Empty(App.Documents.Cast(Of Word.Document)().Where(Function(d) d.FullName = declined))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & later & "|DV000007|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & later & "?DV000007?SV?ZENVAVAN_TO_WORD", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out documents are open and the user closes the active one, which is checked in:
    ' the other, now active, stays checked out, so closing it checks it in too.
    <Fact>
    Public Sub ClosingOneLeavesTheOtherCheckedOut()
        Dim addIn As TORRIVELWord07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELWord07Tests")
        Dim first As String = IO.Path.Combine(dir, "Report.docx"), second As String = IO.Path.Combine(dir, "Letter.docx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(first, "report") : IO.File.WriteAllText(second, "letter")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & first & "|DV000008|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & second & "|DV000009|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal(first, App.ActiveDocument.FullName)
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & first & "?DV000008?SV?ZENVAVAN_TO_WORD", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Two checked-out documents are open and the user closes the one that is not active, as
    ' Word does for each open document on exit: that document is checked in and closed, and the
    ' active one stays open.
    <Fact>
    Public Sub ClosingAnInactiveDocumentChecksThatOneIn()
        Dim addIn As TORRIVELWord07.ThisAddIn = Loaded()
        Dim ribbon As New TORRIVELWord07.RibbonCtrl()
        ribbon.OnLoad()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TORRIVELWord07Tests")
        Dim closing As String = IO.Path.Combine(dir, "Quote.docx"), active As String = IO.Path.Combine(dir, "Order.docx")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(closing, "quote") : IO.File.WriteAllText(active, "order")
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & closing & "|DV000010|0||NEW")
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & active & "|DV000011|0||NEW")
            AppIpcTests.Acting(Sub() App.Documents.Cast(Of Word.Document)().First(Function(d) d.FullName = closing).Close(), New Dictionary(Of String, Action(Of Form)))
            Assert.Equal("ADCI?" & closing & "?DV000010?SV?ZENVAVAN_TO_WORD", AppIpcTests.Sent(addIn.clsSendDVIPC))
            Assert.Equal(active, App.ActiveDocument.FullName)
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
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
