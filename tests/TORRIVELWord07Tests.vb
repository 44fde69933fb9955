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

    ' Undo check-out of one document, then the user closes another checked-out document: the close
    ' checks that one in (ADCI). The client's window is not found, so the add-in asks to start it
    ' (answered Yes, the client started is ended); "LIn" is set as the client's login sets it.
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
            AppIpcTests.Acting(Sub() addIn.UndoCheckoutFile(), New Dictionary(Of String, Action(Of Form)))
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVCO|1|" & kept & "|DV000005|0||NEW")
            AppIpcTests.Acting(Sub() App.ActiveDocument.Close(), New Dictionary(Of String, Action(Of Form)))
            Dim sent As Reflection.FieldInfo = GetType(DVProIPC.clsDVIPC).GetField("messageADDIN", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.Equal("ADCI?" & kept & "?DV000005?SV?ZENVAVAN_TO_WORD", CStr(sent.GetValue(addIn.clsSendDVIPC)))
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
