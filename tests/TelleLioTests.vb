Imports Xunit
Imports OfficeStandIn
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class TelleLioTests
    ' Outlook loads the add-in (its toolbar menu is built); a new mail is open and the client
    ' answers "attach from vault" (DVAF) with two files: both are attached to the open mail.
    <Fact>
    Public Sub AttachReplyAddsTheVaultFilesToTheOpenMail()
        Dim app As Outlook.Application = TelleLioTests.App
        Dim addIn As TelleLio.ThisAddIn = Loaded()
        Assert.NotNull(app.Explorer.CommandBars("Standard").FindControl(Tag:="Docsvault Toolbar"))
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "TelleLioTests") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(dir & "a.pdf", "a")
        IO.File.WriteAllText(dir & "b.txt", "b")
        Dim draft As New Outlook.MailItem With {.Subject = "Draft"}
        app.Inspectors.Add(draft)

        WindowMessages.SendCopyData(addIn.clsRecieveIpc, "DVAF|1|" & dir & "|<a.pdf<b.txt")
        Assert.Equal({"a.pdf", "b.txt"}, draft.Attachments.Cast(Of Outlook.Attachment)().Select(Function(a) a.FileName).ToArray())
    End Sub

    ' A task is selected in the explorer and the user clicks the toolbar's "Save Task": the task is
    ' saved as a message file and offered to the client (ADSO). "LIn" is set as the client's login
    ' sets it.
    <Fact>
    Public Sub SavingATaskOffersItToTheClient()
        Dim addIn As TelleLio.ThisAddIn = Loaded()
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            App.Explorer.Select(New Outlook.TaskItem With {.Subject = "Call supplier"})
            Dim save As Microsoft.Office.Core.CommandBarControl = App.Explorer.CommandBars("Standard").FindControl(Tag:="DVPRO Save Mail From ToolBar")
            Assert.Equal("Sa&ve Task", save.Caption)
            AppIpcTests.Acting(Sub() save.Execute(), New Dictionary(Of String, Action(Of Form)))
            Assert.StartsWith("ADSO?" & IO.Path.GetTempPath() & "Docsvault\Addins\Dest\?Call supplier.msg<?*.msg?", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' A mail with an attachment and a meeting are selected and the user clicks the toolbar's "Save
    ' Attachments": the mail's attachment is saved and offered to the client (ADSO), the meeting is
    ' passed over.
    <Fact>
    Public Sub SavingAttachmentsPassesOverAMeeting()
        Dim addIn As TelleLio.ThisAddIn = Loaded()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "TelleLioTests", "minutes.pdf")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "minutes")
        Dim mail As New Outlook.MailItem With {.Subject = "Minutes"}
        mail.Attachments.Add(file)
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim loggedIn As Object = hklm.GetValue("LIn")
        Try
            hklm.SetValue("LIn", "True")
            App.Explorer.Select(mail, New Outlook.AppointmentItem With {.Subject = "Review"})
            Dim save As Microsoft.Office.Core.CommandBarControl = App.Explorer.CommandBars("Standard").FindControl(Tag:="DVPRO Save Attachment From ToolBar")
            AppIpcTests.Acting(Sub() save.Execute(), New Dictionary(Of String, Action(Of Form)))
            Assert.StartsWith("ADSO?" & IO.Path.GetTempPath() & "Docsvault\Addins\Dest\?minutes.pdf<?*.*?", AppIpcTests.Sent(addIn.clsSendDVIPC))
        Finally
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
        End Try
    End Sub

    ' Windows hands the receiver window WM_DESTROY when it is destroyed (its Dispose): no message
    ' box comes up.
    <Fact>
    Public Sub DestroyMessageShowsNoBox()
        Assert.Empty(BoxesOnDestroy(New TelleLio.clsReceiveIPC()))
    End Sub

    ' The modal boxes (their texts) that come up while the window handles WM_DESTROY; each is closed.
    Friend Shared Function BoxesOnDestroy(ByVal receiver As NativeWindow) As List(Of String)
        Dim shown As New List(Of String)
        Using ans As New AppPdfTests.Answerer()
            ans.Add(Function(f) f.Modal, Sub(f)
                                             shown.Add(f.Text)
                                             f.Close()
                                         End Sub)
            GetType(NativeWindow).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(receiver, New Object() {Message.Create(receiver.Handle, 2, IntPtr.Zero, IntPtr.Zero)})
        End Using
        Return shown
    End Function

    ' Outlook loads an add-in once in a process (Globals.ThisAddIn is set once): the tests share it.
    Friend Shared ReadOnly App As New Outlook.Application()
    Private Shared addIn As TelleLio.ThisAddIn
    Friend Shared Function Loaded() As TelleLio.ThisAddIn
        If addIn Is Nothing Then
            addIn = New TelleLio.ThisAddIn()
            App.Explorer = New Outlook.Explorer()
            VstoRuntime.Load(addIn, App)
        End If
        Return addIn
    End Function
End Class
