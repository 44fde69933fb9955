' Runs whole request-and-reply round trips between the Office add-ins and the client's clsIPC
' inside one test process, with no window messages passed between processes. A test clicks an
' add-in's ribbon or command bar button through Acting, and reads the text the sender stored by
' calling Sent. It then passes that text to a clsIPC with WindowMessages.SendCopyData while Acting
' answers the client's forms, and Pick works the vault picker. Afterwards it checks the vault
' tables and stored files, and passes the client's reply back to the add-in's receiver.
' WithVaultFile and the longer tests set up a cabinet, the check-out path and the LIn and
' OpenVault registry values, and undo that setup in Finally blocks. All tests share one xUnit
' collection, so they run one after another, not in parallel, over the same registry key, client
' globals and database.
Imports Xunit
Imports Microsoft.Win32
Imports DranoLia
Imports DranoLia.MainModule
Imports OfficeStandIn
Imports Word = Microsoft.Office.Interop.Word
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core
Imports Excel = Microsoft.Office.Interop.Excel
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Docs = Tests.AppDocumentsTests

' An Office add-in's job from its button to the client and back. Windows hands WM_COPYDATA
' between the processes (user32 FindWindow/SendMessage, not to be had here): the add-in's button
' runs up to its send (the text 010 would send), the client's clsIPC gets that text as
' WM_COPYDATA hands it, and its reply (the text it would send) goes to the add-in's receiver.
' The add-in finds no client window, so it asks to start the client: the answer is Yes, the
' client it starts is ended; "LIn" is set where the client's login (ServerLogin) writes it.
<Collection("DVPro client")>
Public Class AppIpcTests

    ' The text a sender (010's clsDVIPC, 015's) would have handed to SendMessage.
    Friend Shared Function Sent(ipc As Object) As String
        ' Reads the non-public instance field messageADDIN by reflection, so one helper serves
        ' every sender object: the add-ins' clsSendDVIPC and the client's clsSendAddinsIPC. The
        ' field holds the last text stored, so callers read it straight after the action that
        ' sends. If the runtime type has no such field, GetField returns Nothing and the GetValue
        ' call throws.
        Return CStr(ipc.GetType().GetField("messageADDIN", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ipc))
    End Function

    ' Runs action while a timer does the user's part in the forms it opens (by type name, once
    ' each) and answers other modal dialogs Yes; then ends the client the add-in started.
    Friend Shared Sub Acting(action As Action, steps As Dictionary(Of String, Action(Of Form)))
        ' Using ties the answerer to this call, so it is disposed whether action returns, throws
        ' or an assertion fails.
        Using ans As New AppPdfTests.Answerer()
            For Each s As KeyValuePair(Of String, Action(Of Form)) In steps
                ' The key is copied into a local declared inside the loop, so each predicate
                ' compares against its own form's type name.
                Dim name As String = s.Key
                ' Matching is on the simple type name only, so "frmOpenvault" matches
                ' OpenVault.frmOpenvault whatever its namespace.
                ans.Add(Function(f) f.GetType().Name = name, s.Value)
            Next
            ' DialogResult is set before Close because a form shown with ShowDialog returns
            ' whatever DialogResult holds when it closes, and a form closed while it is still None
            ' reports Cancel.
            ans.Add(Function(f) f.Modal, Sub(f)
                                             f.DialogResult = DialogResult.Yes
                                             f.Close()
                                         End Sub)
            Try
                action()
                ' Errors is checked only when action returns normally; when action throws, that
                ' exception is what the test reports instead.
                Assert.Empty(ans.Errors)
            Finally
                ' Kills every child of this test process whose command line names the client's
                ' executable, even when action or an assertion failed. A /proc/<pid>/stat file
                ' reads like "1234 (name) S 1200 ...". The name sits in parentheses and may hold
                ' spaces, so only the text after the last ")" and one space is split, giving "S",
                ' "1200", and so on. Index 1 is then the parent's pid.
                For Each d As String In IO.Directory.GetDirectories("/proc")
                    ' Entries that are not process folders (no stat file, or a name CInt cannot
                    ' read), and processes that end mid-scan, throw; the empty Catch moves on to
                    ' the next entry.
                    Try
                        Dim stat As String = IO.File.ReadAllText(d & "/stat")
                        If stat.Substring(stat.LastIndexOf(")") + 2).Split(" "c)(1) = CStr(Process.GetCurrentProcess().Id) AndAlso IO.File.ReadAllText(d & "/cmdline").Contains("DVPro.exe") Then
                            ' The folder's name is the pid, and only processes whose parent is
                            ' this process reach this line, so other running clients are left
                            ' alone.
                            Process.GetProcessById(CInt(IO.Path.GetFileName(d))).Kill()
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End Try
        End Using
    End Sub

    ' The repository picker: open each folder of the path (double-click), choose the last item, OK.
    Friend Shared Function Pick(ParamArray path() As String) As Action(Of Form)
        ' The returned step works on the picker form, with path listing item texts from the top
        ' level down. Pick(cabName, "Letters") opens the cabinet, selects Letters and presses OK,
        ' while Pick(cabName) only selects the cabinet and presses OK.
        Return Sub(f)
                   ' Controls.Find searches nested containers too; indexing with (0) throws if the
                   ' form has no control named lvdrfl.
                   Dim lv As ListView = DirectCast(f.Controls.Find("lvdrfl", True)(0), ListView)
                   For i As Integer = 0 To path.Length - 1
                                  For Each it As ListViewItem In lv.Items
                           ' Each pass selects exactly the items whose text equals this segment
                           ' and clears all others, so no selection carries over from the previous
                           ' level; a segment matching no item leaves nothing selected.
                           it.Selected = (it.Text = path(i))
                       Next
                       ' For every segment but the last, the protected OnDoubleClick is invoked by
                       ' reflection to raise the list's DoubleClick, which opens that entry and
                       ' refills lv.Items for the next pass; the last segment is only selected.
                       If i < path.Length - 1 Then GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
                   Next
                   ' btnOk's Click is raised the same way, through the protected OnClick.
                   GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("btnOk", True)(0), New Object() {EventArgs.Empty})
                   ' If the OK handler left the form open, it is closed here so the modal call
                   ' that showed it returns.
                   If f.Visible Then f.Close()
               End Sub
    End Function

    ' The client's check-in dialog: a new version, OK.
    Private Shared Sub CheckInAsNewVersion(f As Form)
        ' The check box is set before the OK handler runs so that the handler sees a new-version
        ' check-in; Handler is given the handler's name to run.
        DirectCast(f, frmCheckin_new).chkNewVersion.Checked = True
        Docs.Handler(f, "btnOk_Click")
    End Sub

    ''' <summary>
    ''' The lookup is deferred: the returned action searches ribbon.Buttons only when it runs, and
    ''' First throws InvalidOperationException if no button has that Name.
    ''' </summary>
    Private Shared Function Click(ribbon As Microsoft.Office.Tools.Ribbon.OfficeRibbon, name As String) As Action
        Return Sub() ribbon.Buttons.First(Function(b) b.Name = name).PerformClick()
    End Function

    ' Word's Save: the new document is imported into the folder chosen in the client, checked
    ' out to the user, and Word saves it where the check-out folder keeps it.
    <Fact>
    Public Sub WordSaveIsImportedAndCheckedOut()
        Docs.Start()
        Dim cab() As String = Nothing
        ' The folder and cabinet names carry a fresh GUID, so runs never share a temp folder or a
        ' cabinet name; cabName is "IPC " plus the GUID's first 8 hex digits.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ipc" & Guid.NewGuid().ToString("N"))
        Dim cabName As String = "IPC " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' CreateSubKey opens the key or creates it. The prior OpenVault and LIn values are kept so
        ' that Finally can put them back: LIn is deleted if it had no value before, and OpenVault
        ' is only rewritten when it had one.
        Dim hklm As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim lastVault As Object = hklm.GetValue("OpenVault"), loggedIn As Object = hklm.GetValue("LIn")
        Try
            ' cab(1) is what folders are created under and what FOLDERSTRUCTURE.FOLDERHEADER is
            ' matched against below; cab(0) is what RemoveCabinet takes in Finally.
            cab = Docs.NewCabinet(cabName)
            Docs.NewFolder(cab(1), "Letters")
            IO.Directory.CreateDirectory(dir)
            ' The trailing backslash matters, because the client's reply joins this path straight
            ' to the cabinet and folder names, as outFile below spells out.
            editXml("CheckoutPath", dir & "\out\", False)
            hklm.SetValue("LIn", "True")
            Dim app As Word.Application = TORRIVELWord07Tests.App
            Dim addIn As TORRIVELWord07.ThisAddIn = TORRIVELWord07Tests.Loaded()
            Dim ribbon As New TORRIVELWord07.RibbonCtrl()
            ribbon.OnLoad()
            Dim doc As Word.Document = app.Documents.Add()
            doc.Content = System.Text.Encoding.UTF8.GetBytes("Dear client")
            ' The document needs a file path before Save, since that path becomes the second field
            ' of the text the add-in sends.
            doc.SaveAs(IO.Path.Combine(dir, "Letter.docx"))
            ' No form steps are given, so the only form answered is a modal one, with Yes.
            Acting(Click(ribbon, "btnSave"), New Dictionary(Of String, Action(Of Form)))
            Dim text As String = Sent(addIn.clsSendDVIPC)
            ' The fields are split by "?": ADSV, the document's full path, the first two
            ' characters of Word's version (a version "16.0" gives "16"), SV, and the target
            ' token.
            Assert.Equal("ADSV?" & IO.Path.Combine(dir, "Letter.docx") & "?" & app.Version.Substring(0, 2) & "?SV?ZENVAVAN_TO_WORD", text)

            Dim ipc As New clsIPC()
            ' The picker opens the cabinet and selects Letters, then the client's add-file form
            ' runs its import, which stores the letter and checks it out.
            Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {
                       {"frmOpenvault", Pick(cabName, "Letters")},
                       {"frmAddFileFolder", Sub(f) DirectCast(f, frmAddFileFolder).cmdImport_Click(Nothing, EventArgs.Empty)}})
            ' Reads the id of the folder created under cab(1); since Letters is the only folder
            ' created there, the row returned is that folder.
            Dim letters As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            Dim id As String = Docs.FileId(letters, "Letter.docx")
            ' "||" is SQL string concatenation, so for user id "7" a checked-out row reads "17":
            ' the flag 1 followed by the current strUserId.
            Assert.Equal("1" & strUserId, CStr(Docs.Scalar("select CHECKOUTFLG || CHECKOUTBY from CONTAINER where FILEID = @p0", id)))
            Assert.Equal("Dear client", IO.File.ReadAllText(Docs.StoredFile(id)))

            ' The reply uses "|" as separator: DVSV, the path Word saved to, the check-out path
            ' built from CheckoutPath, cabinet and folder, the vault file id, 1, and SV echoed
            ' back.
            Dim reply As String = Sent(ipc.clsSendAddinsIPC)
            Dim outFile As String = dir & "\out\" & cabName & "\Letters\Letter.docx"
            Assert.Equal("DVSV|" & IO.Path.Combine(dir, "Letter.docx") & "|" & outFile & "|" & id & "|1|SV", reply)
            ' Handing the reply to the add-in's receiver is what makes Word save the open document
            ' at the check-out path, which is checked next.
            WindowMessages.SendCopyData(addIn.clsRecieveIpc, reply)
            Assert.Equal(outFile, app.ActiveDocument.FullName)
            ipc.Dispose()
        Finally
            ' The client's import form (MainModule.frmImport) is left disposed, as its own imports
            ' leave it; the import helper of the other tests does not set it anew.
            frmImport = Nothing
            ' Each restore runs only if its setup happened, so a failure part-way still undoes
            ' what was done.
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
            If lastVault IsNot Nothing Then hklm.SetValue("OpenVault", lastVault)
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub
    ' Word's Check out (no document open): the file chosen in the client is checked out and opens
    ' in Word; edited, Word's Check in makes it a new version in the vault.
    <Fact>
    Public Sub WordCheckOutAndCheckIn()
        ' WithVaultFile hands over the cabinet's name, its id cab(1), the imported file's id and
        ' the temp folder; the file lies at the cabinet's top level.
        WithVaultFile("Memo.docx", Sub(cabName, cabId, id, dir)
                ' Asserting the id first makes a failed import show up here rather than as a
                ' mismatch further on.
                Assert.NotNull(id)
                Dim app As Word.Application = TORRIVELWord07Tests.App
                Dim addIn As TORRIVELWord07.ThisAddIn = TORRIVELWord07Tests.Loaded()
                Dim ribbon As New TORRIVELWord07.RibbonCtrl()
                ribbon.OnLoad()
                Acting(Click(ribbon, "btnCheckout"), New Dictionary(Of String, Action(Of Form)))
                Dim text As String = Sent(addIn.clsSendDVIPC)
                ' With no document open, the path field holds the literal "Check out File Path",
                ' and the field after the version is "0" followed by an empty field.
                ' CheckInWhileTheRootTabIsShown sends the file id in that same place.
                Assert.Equal("ADCO?Check out File Path?" & app.Version.Substring(0, 2) & "?0??ZENVAVAN_TO_WORD", text)

                Dim ipc As New clsIPC()
                ' The picker opens the cabinet and leaves Memo.docx selected before OK, so the
                ' client checks out that file.
                Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", Pick(cabName, "Memo.docx")}})
                Assert.Equal("1" & strUserId, CStr(Docs.Scalar("select CHECKOUTFLG || CHECKOUTBY from CONTAINER where FILEID = @p0", id)))
                ' The reply goes back unchecked; the proof that it was right is Word showing the
                ' stored content next.
                WindowMessages.SendCopyData(addIn.clsRecieveIpc, Sent(ipc.clsSendAddinsIPC))
                Assert.Equal("content of Memo.docx", System.Text.Encoding.UTF8.GetString(app.ActiveDocument.Content))

                app.ActiveDocument.Content = System.Text.Encoding.UTF8.GetBytes("second draft")
                ' The client's main view is put on the file (cabId, id) before the check-in text
                ' arrives. CheckInWhileTheRootTabIsShown and CheckInWithNoFocusedRow vary exactly
                ' this view state.
                Docs.OpenFolder(cabId, id)
                Acting(Click(ribbon, "btnCheckin"), New Dictionary(Of String, Action(Of Form)))
                text = Sent(addIn.clsSendDVIPC)
                ' The check-in text carries the check-out path, the file id and SV. The path is
                ' dir\out\cabName\Memo.docx because the file lies at the cabinet's top level, and
                ' GetFullPath normalises it before the comparison.
                Assert.Equal("ADCI?" & IO.Path.GetFullPath(dir & "\out\" & cabName & "\Memo.docx") & "?" & id & "?SV?ZENVAVAN_TO_WORD", text)
                Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {
                           {"frmCheckin_new", AddressOf CheckInAsNewVersion}})
                Assert.Equal("0", CStr(Docs.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", id)))
                ' A check-in as a new version takes the file from one version to 2.
                Assert.Equal(2, CInt(Docs.Scalar("select VERSIONS from CONTAINER where FILEID = @p0", id)))
                Assert.Equal("second draft", IO.File.ReadAllText(Docs.StoredFile(id)))
                ' Only the prefix is checked; the rest of the reply is not fixed here.
                Assert.StartsWith("DVCI|1|", Sent(ipc.clsSendAddinsIPC))
                ipc.Dispose()
                                   End Sub)
    End Sub
    ' The COM add-in's Save Attachments on an open mail: the attachments land in the folder the
    ' client reads (Temp\Melranex\outlook), and the client's import of "?_?" + the folder chosen
    ' in the add-in's picker (the text the add-in sends) puts them into that vault folder.
    <Fact>
    Public Sub OutlookAttachmentsAreImportedByTheClient()
        Docs.Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ipc" & Guid.NewGuid().ToString("N"))
        Dim cabName As String = "IPC " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim hklm As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim lastVault As Object = hklm.GetValue("OpenVault")
        Try
            cab = Docs.NewCabinet(cabName)
            Docs.NewFolder(cab(1), "Mail")
            Dim folder As String = CStr(Docs.Scalar("select FOLDERID from FOLDERSTRUCTURE where FOLDERHEADER = @p0", cab(1)))
            IO.Directory.CreateDirectory(dir)
            IO.File.WriteAllText(IO.Path.Combine(dir, "bill.txt"), "amount due")
            Dim app As New Outlook.Application()
            app.Explorer = New Outlook.Explorer()
            ' The COM add-in is brought up in order: OnConnection in startup mode, then
            ' OnStartupComplete. The same empty custom array goes to OnDisconnection later.
            Dim connect As New ObsaRa.Connect()
            Dim custom As Array = New Object() {}
            connect.OnConnection(app, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, custom)
            connect.OnStartupComplete(custom)
            Dim mail As New Outlook.MailItem With {.Subject = "Invoice"}
            mail.Attachments.Add(IO.Path.Combine(dir, "bill.txt"))
            app.Inspectors.Add(mail)
            ' The popup is found by its Tag; Office command bar collections count from 1, so
            ' Controls(2) is the popup's second control.
            Dim menu As Office.CommandBarPopup = CType(app.ActiveInspector().CommandBars.FindControl(Tag:="ZenvaVan_Inspector"), Office.CommandBarPopup)
            ' The picker is captured from inside the step so that its arrIDPath can still be read
            ' after the form has closed.
            Dim picker As OpenVault.frmOpenvault = Nothing
            Acting(Sub() menu.Controls(2).Execute(), New Dictionary(Of String, Action(Of Form)) From {
                       {"frmOpenvault", Sub(f)
                                            picker = DirectCast(f, OpenVault.frmOpenvault)
                                            Pick(cabName, "Mail")(f)
                                        End Sub},
                       {"frmSelectAttachement", Sub(f) Docs.Handler(f, "cmdSelectOK_Click")}})
            ' The add-in is disconnected before the outlook temp folder is read.
            connect.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
            Dim outlookDir As String = IO.Path.GetTempPath() & "Melranex\outlook\"
            ' Exactly one file must be there, so any file left in that folder from before fails
            ' the comparison.
            Assert.Equal({"bill.txt"}, IO.Directory.GetFiles(outlookDir).Select(Function(x) IO.Path.GetFileName(x)).ToArray())

            Dim ipc As New clsIPC()
            ' The text the add-in would send is built by hand: "?_?" followed by the first entry
            ' of the picker's arrIDPath.
            Acting(Sub() WindowMessages.SendCopyData(ipc, "?_?" & CStr(picker.arrIDPath(0))), New Dictionary(Of String, Action(Of Form)) From {
                       {"frmAddFileFolder", Sub(f) DirectCast(f, frmAddFileFolder).cmdImport_Click(Nothing, EventArgs.Empty)}})
            ipc.Dispose()
            ' The client's import must have stored the attachment in the Mail folder, with its
            ' content unchanged.
            Assert.Equal("amount due", IO.File.ReadAllText(Docs.StoredFile(Docs.FileId(folder, "bill.txt"))))
        Finally
            frmImport = Nothing
            If lastVault IsNot Nothing Then hklm.SetValue("OpenVault", lastVault)
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A vault cabinet holding one imported file, the user logged in (LIn) and the check-out folder
    ' under dir; body gets the cabinet's name and id and the file's id; all is put back after.
    Friend Shared Sub WithVaultFile(name As String, body As Action(Of String, String, String, String))
        ' Follows the same scheme as WordSaveIsImportedAndCheckedOut: a unique temp folder and
        ' cabinet name, with the prior LIn and OpenVault values kept for Finally.
        Docs.Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ipc" & Guid.NewGuid().ToString("N"))
        Dim cabName As String = "IPC " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim hklm As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        Dim lastVault As Object = hklm.GetValue("OpenVault"), loggedIn As Object = hklm.GetValue("LIn")
        Try
            ' An earlier test may leave a tab open on a folder since removed: its message is answered.
            Docs.Answering(Sub() cab = Docs.NewCabinet(cabName))
            IO.Directory.CreateDirectory(dir)
            ' The file's content is "content of " plus its name, for example "content of
            ' Memo.docx", which the tests compare against after a check-out.
            IO.File.WriteAllText(IO.Path.Combine(dir, name), "content of " & name)
            ' frmImport is cleared before importing and again in Finally, so each import starts
            ' with no form left over from an earlier one.
            frmImport = Nothing
            ' The file is imported at the cabinet's top level, which is why body is given
            ' Docs.FileId(cab(1), name).
            Docs.ImportInto(Docs.TreePath(cab(1)), New ArrayList From {IO.Path.Combine(dir, name)})
            editXml("CheckoutPath", dir & "\out\", False)
            hklm.SetValue("LIn", "True")
            ' body runs only after the import, the check-out path and LIn are all in place, and
            ' whatever it throws still passes through Finally.
            body(cabName, cab(1), Docs.FileId(cab(1), name), dir)
        Finally
            frmImport = Nothing
            If loggedIn Is Nothing Then hklm.DeleteValue("LIn", False) Else hklm.SetValue("LIn", loggedIn)
            If lastVault IsNot Nothing Then hklm.SetValue("OpenVault", lastVault)
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' Office's check-in while the client shows its vault's root tab (Tag "DV", as after start):
    ' the file is checked in and the add-in is answered done.
    <Fact>
    Public Sub CheckInWhileTheRootTabIsShown()
        WithVaultFile("Root.docx", Sub(cabName, cabId, id, dir)
                                       Dim ipc As New clsIPC()
                                       ' Sent without Acting, so no form gets answered; the text
                                       ' already names the file id, with "12" in the version
                                       ' field.
                                       WindowMessages.SendCopyData(ipc, "ADCO?Check out File Path?12?" & id & "??ZENVAVAN_TO_WORD")
                                       ' Field 2 of the "|" reply is the check-out path, as in the
                                       ' DVSV reply; the edit is written there directly, as Word
                                       ' would save it.
                                       Dim out As String = Sent(ipc.clsSendAddinsIPC).Split("|"c)(2)
                                       IO.File.WriteAllText(out, "edited in Word")
                                       ' The tree node whose Path field is "DV" is focused and
                                       ' FillTabPage shows it, putting the client on its root tab
                                       ' before the check-in.
                                       objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Path", "DV"))
                                       objMain.FillTabPage()
                                       Assert.Equal("DV", CStr(objMain.tcMain.SelectedTabPage.Tag))
                                       ' This check-in sends SN instead of SV and names no step,
                                       ' so only a modal form would be answered, with Yes.
                                       Acting(Sub() WindowMessages.SendCopyData(ipc, "ADCI?" & out & "?" & id & "?SN?ZENVAVAN_TO_WORD"), New Dictionary(Of String, Action(Of Form)))
                                       ' The reply gives 1, the same path, and SN echoed back.
                                       Assert.Equal("DVCI|1|" & out & "|SN", Sent(ipc.clsSendAddinsIPC))
                                       Assert.Equal("edited in Word", IO.File.ReadAllText(Docs.StoredFile(id)))
                                       ipc.Dispose()
                                   End Sub)
    End Sub

    ' Excel's Check out, then Undo check-out: the workbook closes and the client frees the file.
    <Fact>
    Public Sub ExcelUndoCheckOutFreesTheFile()
        WithVaultFile("Sums.xlsx", Sub(cabName, cabId, id, dir)
                                       Dim app As Excel.Application = TORRIVELExcel07Tests.App
                                       Dim addIn As TORRIVELExcel07.ThisAddIn = TORRIVELExcel07Tests.Loaded()
                                       Dim ribbon As New TORRIVELExcel07.RibbonCtrl()
                                       ribbon.OnLoad()
                                       Dim ipc As New clsIPC()
                                       Acting(Click(ribbon, "btnCheckout"), New Dictionary(Of String, Action(Of Form)))
                                       ' The add-in's text is passed on unread; the picker opens
                                       ' the cabinet and selects Sums.xlsx.
                                       Acting(Sub() WindowMessages.SendCopyData(ipc, Sent(addIn.clsSendDVIPC)), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", Pick(cabName, "Sums.xlsx")}})
                                       WindowMessages.SendCopyData(addIn.clsRecieveIpc, Sent(ipc.clsSendAddinsIPC))
                                       ' This is read after the reply is handled, so it is the
                                       ' path from which the checked-out workbook was opened.
                                       Dim file As String = app.ActiveWorkbook.FullName
                                       Acting(Click(ribbon, "btnUndochkout"), New Dictionary(Of String, Action(Of Form)))
                                       Dim text As String = Sent(addIn.clsSendDVIPC)
                                       ' The ADUC fields are the workbook's path, the file id and
                                       ' the target token, with no version field.
                                       Assert.Equal("ADUC?" & file & "?" & id & "?ZENVAVAN_TO_EXCEL", text)
                                       ' No form is expected for undo, so the text goes in without
                                       ' Acting.
                                       WindowMessages.SendCopyData(ipc, text)
                                       Assert.Equal("0", CStr(Docs.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", id)))
                                       Assert.Equal("DVUC|1|" & file, Sent(ipc.clsSendAddinsIPC))
                                       ipc.Dispose()
                                   End Sub)
    End Sub

    ' PowerPoint's View: the presentation chosen in the client opens in PowerPoint as a copy.
    <Fact>
    Public Sub PowerPointViewOpensTheVaultFile()
        WithVaultFile("Deck.pptx", Sub(cabName, cabId, id, dir)
                                       Dim app As PowerPoint.Application = GARRINIXTests.App
                                       Dim addIn As GARRINIX.ThisAddIn = GARRINIXTests.Loaded()
                                       Dim ribbon As New GARRINIX.RibbonCtrl()
                                       ribbon.OnLoad()
                                       Acting(Click(ribbon, "btnView"), New Dictionary(Of String, Action(Of Form)))
                                       Dim text As String = Sent(addIn.clsSendDVIPC)
                                       ' ADVF carries the placeholder "View File Path" and the
                                       ' version, with no file id.
                                       Assert.Equal("ADVF?View File Path?" & app.Version.Substring(0, 2) & "?ZENVAVAN_TO_POWERPOINT", text)
                                       Dim ipc As New clsIPC()
                                       Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", Pick(cabName, "Deck.pptx")}})
                                       WindowMessages.SendCopyData(addIn.clsRecieveIpc, Sent(ipc.clsSendAddinsIPC))
                                       ipc.Dispose()
                                       ' An empty Path together with the Name "Deck", which lacks
                                       ' the extension, shows the presentation was opened as a
                                       ' new, unsaved copy rather than as the vault file in place.
                                       Assert.Equal("", app.ActivePresentation.Path)
                                       Assert.Equal("Deck", app.ActivePresentation.Name)
                                   End Sub)
    End Sub

    ' Outlook's Attach file on a new mail: the file chosen in the client is attached to the mail.
    <Fact>
    Public Sub OutlookAttachFileFromTheVault()
        WithVaultFile("terms.txt", Sub(cabName, cabId, id, dir)
                                       Dim app As Outlook.Application = TelleLioTests.App
                                       Dim addIn As TelleLio.ThisAddIn = TelleLioTests.Loaded()
                                       Dim draft As New Outlook.MailItem With {.Subject = "Draft"}
                                       ' The draft is registered as an open inspector before the
                                       ' click.
                                       app.Inspectors.Add(draft)
                                       Dim ribbon As New TelleLio.RibbonCtrl()
                                       ribbon.OnLoad()
                                       Acting(Click(ribbon, "btnAttachfile"), New Dictionary(Of String, Action(Of Form)))
                                       Dim text As String = Sent(addIn.clsSendDVIPC)
                                       ' The text holds only the tag and target token; what gets
                                       ' attached comes entirely from the client's picker.
                                       Assert.Equal("ADAF?ZENVAVAN_TO_OUTLOOK", text)
                                       Dim ipc As New clsIPC()
                                       Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", Pick(cabName, "terms.txt")}})
                                       WindowMessages.SendCopyData(addIn.clsRecieveIpc, Sent(ipc.clsSendAddinsIPC))
                                       ipc.Dispose()
                                       ' Single fails unless exactly one attachment was added.
                                       Dim att As Outlook.Attachment = draft.Attachments.Cast(Of Outlook.Attachment)().Single()
                                       Assert.Equal("terms.txt", att.FileName)
                                   End Sub)
    End Sub

    ' Outlook's Save Attachments on a selected mail: the client imports them into the chosen folder.
    <Fact>
    Public Sub OutlookSaveAttachmentsIsImported()
        WithVaultFile("note.txt", Sub(cabName, cabId, id, dir)
                                      ' A second file beside note.txt, used as the attachment the
                                      ' mail carries.
                                      IO.File.WriteAllText(IO.Path.Combine(dir, "quote.txt"), "price")
                                      Dim app As Outlook.Application = TelleLioTests.App
                                      Dim addIn As TelleLio.ThisAddIn = TelleLioTests.Loaded()
                                      Dim mail As New Outlook.MailItem With {.Subject = "Quote"}
                                      mail.Attachments.Add(IO.Path.Combine(dir, "quote.txt"))
                                      ' The mail is selected in the explorer rather than opened in
                                      ' an inspector.
                                      app.Explorer.Select(mail)
                                      ' The button is found by its Tag on the explorer's Standard
                                      ' bar.
                                      Dim button As Office.CommandBarButton = CType(app.Explorer.CommandBars("Standard").FindControl(Tag:="DVPRO Save Attachment From ToolBar"), Office.CommandBarButton)
                                      Acting(Sub() button.Execute(), New Dictionary(Of String, Action(Of Form)))
                                      Dim text As String = Sent(addIn.clsSendDVIPC)
                                      ' The text begins with ADSO, a fixed Dest folder under the
                                      ' temp path, "quote.txt<" and "*.*"; what comes after these
                                      ' is not checked.
                                      Assert.StartsWith("ADSO?" & IO.Path.GetTempPath() & "Docsvault\Addins\Dest\?quote.txt<?*.*?", text)
                                      Dim ipc As New clsIPC()
                                      Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {
                                                 {"frmOpenvault", Pick(cabName)},
                                                 {"frmAddFileFolder", Sub(f) DirectCast(f, frmAddFileFolder).cmdImport_Click(Nothing, EventArgs.Empty)}})
                                      ' The reply is DVSO and 1, with no path.
                                      Assert.Equal("DVSO|1", Sent(ipc.clsSendAddinsIPC))
                                      ipc.Dispose()
                                      Assert.Equal("price", IO.File.ReadAllText(Docs.StoredFile(Docs.FileId(cabId, "quote.txt"))))
                                  End Sub)
    End Sub

    ' Office's Save, then Check in or Undo check-out, in Word, Excel and PowerPoint: the file saved
    ' into the vault is saved by the application where the client's reply (DVSV) puts it, and the
    ' add-in's Check in / Undo hands the client that file's id, which checks it in as a new version
    ' or frees it.
    <Fact>
    Public Sub OfficeSaveThenCheckInOrUndo()
        WithVaultFile("seed.txt", Sub(cabName, cabId, seedId, dir)
            ' One clsIPC serves all six rounds; each Sent(ipc.clsSendAddinsIPC) reads the reply to
            ' the text just sent.
            Dim ipc As New clsIPC()
            ' The four arrays line up by index k: 0 is Word, 1 is Excel and 2 is PowerPoint. The
            ' apps and add-ins are typed Object, so their members are bound late.
            Dim apps() As Object = {TORRIVELWord07Tests.App, TORRIVELExcel07Tests.App, GARRINIXTests.App}
            Dim addIns() As Object = {TORRIVELWord07Tests.Loaded(), TORRIVELExcel07Tests.Loaded(), GARRINIXTests.Loaded()}
            Dim ribbons() As Microsoft.Office.Tools.Ribbon.OfficeRibbon = {New TORRIVELWord07.RibbonCtrl(), New TORRIVELExcel07.RibbonCtrl(), New GARRINIX.RibbonCtrl()}
            Dim exts() As String = {".docx", ".xlsx", ".pptx"}
            For k As Integer = 0 To 2
                ribbons(k).OnLoad()
                ' Each application runs Save then Check in (undo False, kept.docx and so on) and
                ' Save then Undo (undo True, undo.docx and so on), so six files land at the
                ' cabinet's top level.
                For Each undo As Boolean In {False, True}
                    Dim name As String = If(undo, "undo", "kept") & exts(k)
                    Dim app As Object = apps(k)
                    Dim doc As Object = If(k = 0, app.Documents.Add(), If(k = 1, app.Workbooks.Add(), app.Presentations.Add()))
                    doc.Content = System.Text.Encoding.UTF8.GetBytes("first " & name)
                    doc.SaveAs(IO.Path.Combine(dir, name))
                    Acting(Click(ribbons(k), "btnSave"), New Dictionary(Of String, Action(Of Form)))
                    ' Pick(cabName) chooses the cabinet's top level as the import folder.
                    Acting(Sub() WindowMessages.SendCopyData(ipc, Sent(addIns(k).clsSendDVIPC)), New Dictionary(Of String, Action(Of Form)) From {
                               {"frmOpenvault", Pick(cabName)},
                               {"frmAddFileFolder", Sub(f) DirectCast(f, frmAddFileFolder).cmdImport_Click(Nothing, EventArgs.Empty)}})
                    Dim id As String = Docs.FileId(cabId, name)
                    Dim reply As String = Sent(ipc.clsSendAddinsIPC)
                    Assert.StartsWith("DVSV|", reply)
                    WindowMessages.SendCopyData(addIns(k).clsRecieveIpc, reply)
                    ' Field 2 of the DVSV reply is where the application saved the file, and both
                    ' branches expect the add-in to send that same path back.
                    Dim saved As String = reply.Split("|"c)(2)
                    Assert.True(IO.File.Exists(saved))
                    If undo Then
                        Acting(Click(ribbons(k), "btnUndochkout"), New Dictionary(Of String, Action(Of Form)))
                        Dim text As String = Sent(addIns(k).clsSendDVIPC)
                        ' Undo hands the client the saved path and the id of the file the Save
                        ' imported.
                        Assert.StartsWith("ADUC?" & saved & "?" & id & "?", text)
                        WindowMessages.SendCopyData(ipc, text)
                        Assert.Equal("0", CStr(Docs.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", id)))
                        Assert.Equal("DVUC|1|" & saved, Sent(ipc.clsSendAddinsIPC))
                    Else
                        ' Taken after the reply was handled, the active document, workbook or
                        ' presentation is the one saved at the check-out path.
                        Dim open As Object = If(k = 0, app.ActiveDocument, If(k = 1, app.ActiveWorkbook, app.ActivePresentation))
                        open.Content = System.Text.Encoding.UTF8.GetBytes("second " & name)
                        Docs.OpenFolder(cabId, id)
                        Acting(Click(ribbons(k), "btnCheckin"), New Dictionary(Of String, Action(Of Form)))
                        Dim text As String = Sent(addIns(k).clsSendDVIPC)
                        Assert.StartsWith("ADCI?" & saved & "?" & id & "?SV?", text)
                        Acting(Sub() WindowMessages.SendCopyData(ipc, text), New Dictionary(Of String, Action(Of Form)) From {
                                   {"frmCheckin_new", AddressOf CheckInAsNewVersion}})
                        ' "||" joins the flag and the version count, so a checked-in second
                        ' version reads "0" & "2", that is "02".
                        Assert.Equal("0" & "2", CStr(Docs.Scalar("select CHECKOUTFLG || VERSIONS from CONTAINER where FILEID = @p0", id)))
                        Assert.Equal("second " & name, IO.File.ReadAllText(Docs.StoredFile(id)))
                        Assert.StartsWith("DVCI|1|" & saved, Sent(ipc.clsSendAddinsIPC))
                    End If
                Next
            Next
            ipc.Dispose()
                                   End Sub)
    End Sub

    ' Outlook's rule list (the client gets "@#$%" and the Outlook user): switching one of the
    ' user's rules off leaves another user's rule of the same name on.
    <Fact>
    Public Sub RuleSwitchedOffOnlyForItsUser()
        Docs.Start()
        ' Both users share one random suffix: "ann1a2b3c4d" gives "bob1a2b3c4d", because
        ' Substring(3) drops "ann".
        Dim ann As String = "ann" & Guid.NewGuid().ToString("N").Substring(0, 8), bob As String = "bob" & ann.Substring(3)
        ' This is the next free RULEID. Coalesce turns an empty table's null max into 0, so the
        ' first id is 1; ann gets id and bob gets id + 1.
        Dim id As Integer = CInt(Docs.Scalar("select coalesce(max(RULEID), 0) + 1 from RULEMASTER"))
        ' olUserName is restored in Finally in case receiving the text changed it.
        Dim lastUser As String = olUserName
        Try
            For Each u As String In {ann, bob}
                ' The two rows differ only in RULEID and OLUSERNAME: both are named Bills with
                ' RULESTATUS '1'.
                Docs.Exec("insert into RULEMASTER (RULEID, RULENAME, ANDOR, RULESTATUS, I_O, OLUSERNAME) values (@p0, 'Bills', '0', '1', 0, @p1)", If(u = ann, id, id + 1), u)
            Next
            Dim ipc As New clsIPC()
            ' The text is "@#$%" followed by ann's name, and no other user name is sent.
            Acting(Sub() WindowMessages.SendCopyData(ipc, "@#$%" & ann), New Dictionary(Of String, Action(Of Form)) From {
                       {"frmRuleFirst", Sub(f)
                                            Dim r As frmRuleFirst = DirectCast(f, frmRuleFirst)
                                            ' Row 0 and column 1 are focused before
                                            ' cbxEnable_Click runs, so the handler acts on the
                                            ' first row the form lists.
                                            r.gvMain.FocusedRowHandle = 0
                                            r.gvMain.FocusedColumn = r.gvMain.Columns(1)
                                            Docs.Handler(r, "cbxEnable_Click")
                                            ' The step closes the form itself so that the modal
                                            ' call returns.
                                            r.Close()
                                        End Sub}})
            ipc.Dispose()
            Dim status As Func(Of Integer, String) = Function(r) CStr(Docs.Scalar("select RULESTATUS from RULEMASTER where RULEID = @p0", r))
            ' ann's rule is now "0" while bob's rule of the same name stays "1".
            Assert.Equal({"0", "1"}, {status(id), status(id + 1)})
        Finally
            olUserName = lastUser
            ' Rows for either name are deleted from both tables, whatever added them.
            Docs.Exec("delete from RULEMASTER where OLUSERNAME in (@p0, @p1)", ann, bob)
            Docs.Exec("delete from OUTLOOKUSERMASTER where USERNAME in (@p0, @p1)", ann, bob)
        End Try
    End Sub

    ' Office's check-in as a new version while no grid row has the focus: the version is kept and
    ' the file is checked in.
    <Fact>
    Public Sub CheckInWithNoFocusedRow()
        WithVaultFile("Nofocus.docx", Sub(cabName, cabId, id, dir)
                                          Dim ipc As New clsIPC()
                                          WindowMessages.SendCopyData(ipc, "ADCO?Check out File Path?12?" & id & "??ZENVAVAN_TO_WORD")
                                          Dim out As String = Sent(ipc.clsSendAddinsIPC).Split("|"c)(2)
                                          IO.File.WriteAllText(out, "edited in Word")
                                          Docs.OpenFolder(cabId, id)
                                          ' InvalidRowHandle leaves the client's grid with no
                                          ' focused row when the check-in text arrives.
                                          objMain.gvActiveView.FocusedRowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle
                                          ' This is the same new-version check-in as in
                                          ' WordCheckOutAndCheckIn, sent here with no focused row.
                                          Acting(Sub() WindowMessages.SendCopyData(ipc, "ADCI?" & out & "?" & id & "?SV?ZENVAVAN_TO_WORD"), New Dictionary(Of String, Action(Of Form)) From {{"frmCheckin_new", AddressOf CheckInAsNewVersion}})
                                          Assert.Equal("0", CStr(Docs.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", id)))
                                          ' The version count must still reach 2 even though no
                                          ' row had the focus.
                                          Assert.Equal(2, CInt(Docs.Scalar("select VERSIONS from CONTAINER where FILEID = @p0", id)))
                                          ipc.Dispose()
                                      End Sub)
    End Sub
End Class
