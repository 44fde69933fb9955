Imports Xunit
Imports Extensibility
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Docs = Tests.AppDocumentsTests

''' <summary>
''' Tests in the "DVPro client" collection run one after another, not in parallel, so they can share
''' the client's registry values, database and temp folders.
''' </summary>
<Collection("DVPro client")>
Public Class ObsaRaTests
    ' Outlook connects the COM add-in: it adds its "&ZenvaVan" menu to the explorer's File menu and
    ' Standard toolbar (Save Items / Save Attachments, on while items are selected in the
    ' explorer), and when a mail is opened, to the inspector's File menu (Save Item / Save
    ' Attachments, on).
    <Fact>
    Public Sub ConnectAddsTheZenvaVanMenusToOutlook()
        ' A fresh Outlook application per test, with its explorer set before connecting, because
        ' the menus checked below hang off that explorer's command bars.
        Dim app As New Outlook.Application()
        app.Explorer = New Outlook.Explorer()
        Dim connect As New ObsaRa.Connect()
        Dim custom As Array = New Object() {}
        ' The host's call order is followed: OnConnection first, then OnStartupComplete, with the
        ' same empty custom array passed to every call, including OnDisconnection.
        connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        connect.OnStartupComplete(custom)

        Dim fileMenu As Office.CommandBarPopup = CType(app.Explorer.CommandBars.FindControl(Id:=30002), Office.CommandBarPopup)
        ' The add-in's popup is the first control of that menu, so its caption is read from
        ' Controls(1).
        Assert.Equal("&ZenvaVan", fileMenu.Controls(1).Caption)
        ' Before anything is selected, both items end in "-", meaning disabled, as the Items
        ' helper marks them.
        Assert.Equal({"Save &Items-", "Save &Attachments-"}, Items(CType(fileMenu.Controls(1), Office.CommandBarPopup)))
        Assert.NotNull(app.Explorer.CommandBars("Standard").FindControl(Tag:="ZenvaVan Toolbar"))
        ' Selecting one mail is enough to switch both explorer items on.
        app.Explorer.Select(New Outlook.MailItem With {.Subject = "Order 7"})
        Assert.Equal({"Save &Items+", "Save &Attachments+"}, Items(CType(fileMenu.Controls(1), Office.CommandBarPopup)))

        ' Adding a mail to Inspectors opens an inspector, and the add-in's menu there is found by
        ' its tag rather than by its position.
        app.Inspectors.Add(New Outlook.MailItem With {.Subject = "Invoice 42"})
        Dim inspectorMenu As Office.CommandBarPopup = CType(app.ActiveInspector().CommandBars.FindControl(Tag:="ZenvaVan_Inspector"), Office.CommandBarPopup)
        Assert.Equal({"Save &Item+", "Save &Attachments+"}, Items(inspectorMenu))
        ' Disconnecting with the host-shutdown mode ends the test the way Outlook closing would.
        connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

    ' A mail opened while a "&ZenvaVan" popup is left over at the end of the inspector's File
    ' menu: the add-in puts its popup there once, the leftover is removed.
    <Fact>
    Public Sub ALeftoverPopupInTheInspectorFileMenuIsReplaced()
        Dim app As New Outlook.Application()
        app.Explorer = New Outlook.Explorer()
        ' Every new inspector's File menu gets a "&Save" button and then a "&ZenvaVan" popup
        ' without a tag, which plays the leftover popup.
        AddHandler app.Inspectors.NewInspector, Sub(i As Outlook.Inspector)
                                                    Dim file As Office.CommandBarPopup = CType(i.CommandBars("Menu Bar").Controls("File"), Office.CommandBarPopup)
                                                    file.Controls.Add(Office.MsoControlType.msoControlButton).Caption = "&Save"
                                                    file.Controls.Add(Office.MsoControlType.msoControlPopup).Caption = "&ZenvaVan"
                                                End Sub
        Dim connect As New ObsaRa.Connect()
        Dim custom As Array = New Object() {}
        connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        connect.OnStartupComplete(custom)

        app.Inspectors.Add(New Outlook.MailItem With {.Subject = "Invoice 42"})
        Dim fileMenu As Office.CommandBarPopup = CType(app.ActiveInspector().CommandBars("Menu Bar").Controls("File"), Office.CommandBarPopup)
        ' Exactly two captions means the add-in replaced the leftover instead of adding a second
        ' "&ZenvaVan" beside it.
        Assert.Equal({"&Save", "&ZenvaVan"}, fileMenu.Controls.Cast(Of Office.CommandBarControl)().Select(Function(c) c.Caption).ToArray())
        ' Only the add-in's own popup carries this tag, so a tag here proves the second control is
        ' the new one.
        Assert.Equal("ZenvaVan_Inspector", fileMenu.Controls(2).Tag)
        connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

    ' Two attachments whose names differ only in case (from two mails) are both chosen: the
    ' second gets its own name, so neither file overwrites the other on a case-blind disk.
    <Fact>
    Public Sub AttachmentsNamedAlikeButForCaseGetTwoNames()
        ' The columns match those the grid loads, and the values are passed in this same order
        ' below.
        Dim dt As New DataTable("AttachmentData")
        For Each c As String In {"Selected", "Attachment Name", "Size", "EntryID", "AttachmentID", "Mail Name", "StoreId", "FileExtension"}
            dt.Columns.Add(c)
        Next
        ' Both rows are selected and their names differ only in case, "Report" and "report", each
        ' with extension ".pdf".
        dt.Rows.Add(True, "Report", 10, "E1", 1, "Order 7", "S1", ".pdf")
        dt.Rows.Add(True, "report", 12, "E2", 1, "Order 8", "S1", ".pdf")
        Using frm As New ObsaRa.frmSelectAttachement()
            frm.loadGrid(dt)
            frm.Show()
            Application.DoEvents()
            ' The OK button's click handler is invoked by name, just as a click would run it.
            Docs.Handler(frm, "cmdSelectOK_Click")
            ' Each list entry holds ';'-separated fields, and the second field is the file name
            ' the attachment is saved under.
            Dim names() As String = frm.getAttachementList().Cast(Of String)().Select(Function(x) x.Split(";"c)(1)).ToArray()
            Assert.Equal(2, names.Length)
            ' Lowercasing before Distinct means a count of 2 proves the names differ by more than
            ' case.
            Assert.Equal(2, names.Select(Function(n) n.ToLowerInvariant()).Distinct().Count())
        End Using
    End Sub

    ' Save Items with two selected mails of the same subject: both land in the folder the client
    ' imports from (Temp\Melranex\outlook), the second under its own name.
    <Fact>
    Public Sub MailsOfTheSameSubjectAreSavedAsTwoFiles()
        Docs.Start()
        Dim cab() As String = Nothing
        ' A random eight-character suffix keeps the cabinet name unique from one run to the next.
        Dim cabName As String = "Mails " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVPro")
        ' The vault last opened is read here so the Finally block can put it back.
        Dim lastVault As Object = hklm.GetValue("OpenVault")
        Try
            ' NewCabinet returns two values: cab(1) is passed as the folder's parent, and cab(0)
            ' is used to remove the cabinet afterwards.
            cab = Docs.NewCabinet(cabName)
            Docs.NewFolder(cab(1), "Mail")
            Dim app As New Outlook.Application()
            app.Explorer = New Outlook.Explorer()
            Dim connect As New ObsaRa.Connect()
            Dim custom As Array = New Object() {}
            connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
            connect.OnStartupComplete(custom)
            ' Same subject, different bodies, so the two saved files can be told apart by how
            ' their text ends.
            app.Explorer.Select(New Outlook.MailItem With {.Subject = "Order 7", .Body = "first"}, New Outlook.MailItem With {.Subject = "Order 7", .Body = "second"})
            Dim save As Office.CommandBarControl = app.Explorer.CommandBars.FindControl(Tag:="ZenvaVan Save Mail")
            ' Acting runs the save and answers each form by its name: frmOpenvault picks the
            ' cabinet and its "Mail" folder.
            AppIpcTests.Acting(Sub() save.Execute(), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", AppIpcTests.Pick(cabName, "Mail")}})
            connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
            ' GetTempPath ends in a separator, so plain concatenation builds the folder path.
            Dim saved() As String = IO.Directory.GetFiles(IO.Path.GetTempPath() & "Melranex\outlook\").Select(Function(f) IO.File.ReadAllText(f)).ToArray()
            Assert.Equal(2, saved.Length)
            Assert.Single(saved.Where(Function(x) x.EndsWith("first")))
            Assert.Single(saved.Where(Function(x) x.EndsWith("second")))
        Finally
            If lastVault IsNot Nothing Then hklm.SetValue("OpenVault", lastVault)
            ' The cabinet is removed even when an assertion fails, but only if it was actually
            ' created.
            If cab IsNot Nothing Then Docs.RemoveCabinet(cab(0))
        End Try
    End Sub

    ' Excel's Save to ZenvaVan onto a file that is checked out: the user is told, and Excel's
    ' thread keeps its own culture (not the en-US the save switches to).
    <Fact>
    Public Sub ExcelSaveOntoACheckedOutFileKeepsTheCulture()
        ' WithVaultFile supplies the cabinet's name and id, the file's id and the folder holding
        ' the file.
        AppIpcTests.WithVaultFile("Sums.xlsx", Sub(cabName, cabId, id, dir)
                                                   Dim ipc As New DranoLia.clsIPC()
                                                   ' A '?'-separated ADCO message checks the file out,
                                                   ' so the save below lands on a checked-out file.
                                                   OfficeStandIn.WindowMessages.SendCopyData(ipc, "ADCO?Check out File Path?12?" & id & "??ZENVAVAN_TO_EXCEL")
                                                   ipc.Dispose()
                                                   ' A CHECKOUTFLG of "1" confirms the check-out took
                                                   ' effect before the save is tried.
                                                   Assert.Equal("1", CStr(Docs.Scalar("select CHECKOUTFLG from CONTAINER where FILEID = @p0", id)))
                                                   Dim app As New Microsoft.Office.Interop.Excel.Application()
                                                   app.Workbooks.Open(IO.Path.Combine(dir, "Sums.xlsx"))
                                                   Dim connect As New ObsaRa.Connect()
                                                   Dim custom As Array = New Object() {}
                                                   connect.OnConnection(app, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
                                                   connect.OnStartupComplete(custom)
                                                   Dim save As Office.CommandBarControl = app.CommandBars("File").FindControl(Tag:="ZenvaVan_Office")
                                                   Dim was As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                                                   Try
                                                       ' de-DE is set so that a switch to en-US during the
                                                       ' save would show up in the assertion.
                                                       Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                                       AppIpcTests.Acting(Sub() save.Execute(), New Dictionary(Of String, Action(Of Form)) From {{"frmOpenvault", AppIpcTests.Pick(cabName, "Sums.xlsx")}})
                                                       Assert.Equal("de-DE", Threading.Thread.CurrentThread.CurrentCulture.Name)
                                                   Finally
                                                       ' The thread's earlier culture is restored even on
                                                       ' failure, so later tests on this thread keep it.
                                                       Threading.Thread.CurrentThread.CurrentCulture = was
                                                   End Try
                                                   connect.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
                                               End Sub)
    End Sub

    ''' <summary>
    ''' Gives each control's caption with "+" if enabled and "-" if not, in menu order; for example,
    ''' {"Save &amp;Items+", "Save &amp;Attachments-"}.
    ''' </summary>
    Private Shared Function Items(ByVal popup As Office.CommandBarPopup) As String()
        Return popup.Controls.Cast(Of Office.CommandBarControl)().Select(Function(c) c.Caption & If(c.Enabled, "+", "-")).ToArray()
    End Function
End Class
