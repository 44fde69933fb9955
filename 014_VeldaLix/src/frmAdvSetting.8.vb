' Server-side settings form handlers covering document indexing, Windows services, OCR summaries,
' tab navigation, the services grid and the count of logged-in users. Toggling the indexing box
' removes or creates indexing on the Docs folder and stores the choice as a registry flag. Service
' buttons install, delete and configure restart-on-failure for a service through direct
' service-control-manager calls. Tree selection is turned into a tab switch through selectTab,
' matching on each page's Tag. ServiceControll binds the grid to the table from TableService and
' is rerun after a logon change; most handlers log errors with WriteLogServer and show them only
' when show_error is set.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.IO
Imports DevExpress.XtraBars
Imports System.DirectoryServices.AccountManagement
Imports Microsoft.Win32
Imports GalbeRio

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Checked means indexing is turned off. blnFormLoad works as a one-shot mute: while it is
    ''' True, the event only clears it and does nothing else. Code that sets the box itself raises
    ''' the flag first, so the event it causes is ignored.
    ''' </summary>
    Private Sub chkDocIndex_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDocIndex.CheckStateChanged
        Try
            If blnFormLoad = False Then
                Dim idx As New ClsIndexing
                If chkDocIndex.CheckState = CheckState.Checked Then
                    XtraMessageBox.Show(Message("IN2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    idx.RemoveIndexing(strDocsLocation + "\Docs")
                    ' The key is opened writable under LocalMachine. OpenSubKey returns Nothing
                    ' when the key is missing, and SetValue would then throw into the Catch below
                    ' after indexing has already been removed.
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", True)
                    btnIndex.Enabled = False
                ElseIf chkDocIndex.CheckState = CheckState.Unchecked Then
                    ' Refuses to turn indexing on when the registry says the documents are local
                    ' and CheckOsVersion returns 1. The box is forced back to Checked with
                    ' blnFormLoad raised first, so the event this causes lands in the Else branch
                    ' and does not remove indexing a second time.
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local") = True AndAlso _
                   CheckOsVersion() = 1 Then
                        XtraMessageBox.Show(Message("IN8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        blnFormLoad = True
                        chkDocIndex.CheckState = CheckState.Checked
                        Exit Sub
                    End If
                    WaitCursor()
                    ' Indexing covers the Docs subfolder of strDocsLocation, the same path the
                    ' Checked branch removes, so the two branches stay symmetric.
                    idx.CreateIndexing(strDocsLocation + "\Docs")
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", False)
                    btnIndex.Enabled = True
                    DefaultCursorSB()
                End If
            Else
                ' Ends the muted event by clearing the flag, so the next change made by the user
                ' is processed again.
                blnFormLoad = False
            End If
        Catch ex As Exception
            ' Same pattern as the other handlers here: the full exception text is always logged
            ' and is shown in a box only when show_error is True.
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub cmdNewWatchFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewWatchFolder.Click

    End Sub

    ''' <summary>
    ''' Registers a service that starts automatically and runs in its own process, then tries to
    ''' start it at once. A failed manager open or a failed CreateService ends the method without
    ''' any message; only a failed start is reported.
    ''' </summary>
    Private Sub Services_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Services.Click

        'Install service on the machine using CreateService api
        'Start the service using StartService api
        Dim serviceName As String
        Dim servicePath As String
        Dim serviceDispName As String
        ' The service program is taken from this program's folder; the path is quoted, as that
        ' folder may hold spaces.
        servicePath = """" & Application.StartupPath & "\installService.exe"""
        serviceName = "installService"
        serviceDispName = "Install Service"
        Try
            ' Nothing for both the machine and the database names means the local machine's
            ' default service database.
            Dim hSCManager As IntPtr = OpenSCManager(Nothing, Nothing, SC_MANAGER_CREATE_SERVICE)
            If hSCManager.ToInt32 <> 0 Then
                Dim hService As IntPtr = CreateService(hSCManager, serviceName, serviceDispName, _
                                                       SERVICE_ALL_ACCESS, _
                                                       SERVICE_WIN32_OWN_PROCESS, _
                                                       SERVICE_AUTO_START, _
                                                       SERVICE_ERROR_NORMAL, servicePath, _
     Nothing, 0, Nothing, Nothing, Nothing)
                If hService.ToInt32 = 0 Then
                    CloseServiceHandle(hSCManager)
                    Return
                Else
                    ' StartService is called with no arguments; a zero result means the service
                    ' exists but did not start, so only a warning is shown.
                    Dim success As Integer = StartService(hService, 0, Nothing)
                    If success = 0 Then 'Function failed
                        XtraMessageBox.Show("The service was installed but could not be started.", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    ' The service handle is closed before the manager handle it was opened from.
                    CloseServiceHandle(hService)
                End If
                CloseServiceHandle(hSCManager)
            End If
        Catch ex As Exception
            ' Exceptions are passed on to the caller instead of being logged like in the other
            ' handlers of this form.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when DeleteService succeeds. Each earlier failure returns False after
    ''' closing whatever handles were opened. DeleteService marks the service for deletion; the
    ''' entry goes away once it is stopped and all of its handles are closed.
    ''' </summary>
    Public Function UnInstallService(ByVal svcName As String) As Boolean
        Dim GENERIC_WRITE As Integer = &H40000000
        Dim sch As IntPtr = OpenSCManager(Nothing, Nothing, GENERIC_WRITE)
        If sch.ToInt32 <> 0 Then
            Dim DELETE As Integer = &H10000
            Dim sv As IntPtr = OpenService(sch, svcName, DELETE)
            If sv.ToInt32 <> 0 Then
                Dim i As Integer = DeleteService(sv)
                ' The service handle is closed before the result is checked, so both return paths
                ' below only need to close the manager.
                CloseServiceHandle(sv)
                If (i <> 0) Then
                    CloseServiceHandle(sch)
                    Return True
                Else
                    CloseServiceHandle(sch)
                    Return False
                End If
            Else
                CloseServiceHandle(sch)
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        ' Service names are matched case-insensitively by the service control manager, so this
        ' targets the service registered by Services_Click. The Boolean result is discarded.
        UnInstallService("InstallService")
    End Sub


    ''' <summary>
    ''' Sets the service to restart one minute after its first and second failures, and resets the
    ''' failure count after one day. The two SC_ACTION records and the SERVICE_FAILURE_ACTIONS
    ''' header pointing at them are built in unmanaged memory and passed by pointer. Success and
    ''' errors both go to the application event log instead of being thrown; the function returns no
    ''' value.
    ''' </summary>
    Function changeServiceRecovery()


        Dim schSCManager As IntPtr = IntPtr.Zero
        Dim schService As IntPtr = IntPtr.Zero
        Dim fa As SERVICE_FAILURE_ACTIONS
        Dim lpInfo As IntPtr
        Dim lSysActions As IntPtr
        Dim sSysAction As SC_ACTION

        Dim serviceName As String = "InstallService"


        Try
            ' A zero handle becomes an exception whose message carries the last Win32 error in
            ' hex. The Catch below writes it to the event log.
            schSCManager = OpenSCManager(Nothing, Nothing, &HF003F)
            If schSCManager = IntPtr.Zero Then
                Throw New Exception(String.Format _
                ("Error connecting to Service Control Manager. Error provided was: 0x{0:X}", Marshal.GetLastWin32Error()))
            End If

            schService = OpenService(schSCManager, serviceName, &HF01FF)
            If schService = IntPtr.Zero Then
                Throw New Exception(String.Format _
                ("Error opening service for modifying. Error returned was: 0x{0:X}", Marshal.GetLastWin32Error()))
            End If

            ' Set the code to execute on first failure
            sSysAction = New SC_ACTION
            sSysAction.SCActionType = SC_ACTION_TYPE.SC_ACTION_RESTART
            ' One minute gives 60000 milliseconds, which is the restart delay used for both
            ' failures.
            sSysAction.Delay = TimeSpan.FromMinutes(1).TotalMilliseconds

            ' Room for two SC_ACTION records placed back to back. For example, if one record
            ' marshals to 8 bytes, 16 bytes are allocated and the second record starts at offset
            ' 8.
            lSysActions = Marshal.AllocHGlobal(Marshal.SizeOf(sSysAction) * 2)
            If lSysActions = IntPtr.Zero Then
                Throw New Exception(String.Format _
                ("Unable to allocate memory for service action, error was: 0x{0:X}", Marshal.GetLastWin32Error()))
            End If

            ' fDeleteOld is False because the block is freshly allocated and holds no earlier
            ' structure to release.
            Marshal.StructureToPtr(sSysAction, lSysActions, False)

            ' The address of the second record is the base plus one record size. The arithmetic
            ' uses Int64 so that 64-bit addresses are not truncated.
            Dim iHandle As IntPtr = New IntPtr(lSysActions.ToInt64 + Marshal.SizeOf(sSysAction))

            ' Set the code to execute on second failure
            sSysAction.SCActionType = SC_ACTION_TYPE.SC_ACTION_RESTART
            sSysAction.Delay = TimeSpan.FromMinutes(1).TotalMilliseconds

            ' The same structure variable is reused; writing it again copies its current values
            ' into the second slot.
            Marshal.StructureToPtr(sSysAction, iHandle, False)

            fa = New SERVICE_FAILURE_ACTIONS

            ' Tell service control manager to reset the failure counter after 24 hours
            fa.dwResetPeriod = TimeSpan.FromDays(1).TotalSeconds

            ' Assign the memory for our action structures
            fa.lpRebootMsg = ""
            fa.lpCommand = ""
            ' Must equal the number of records written at lSysActions. A larger count would make
            ' the service control manager read past the 2-record block.
            fa.cActions = 2
            fa.lpsaActions = lSysActions

            ' The header must also live in unmanaged memory, because ChangeServiceConfig2 takes a
            ' pointer to it.
            lpInfo = Marshal.AllocHGlobal(Marshal.SizeOf(fa))
            If lpInfo = IntPtr.Zero Then
                ' The action block is freed by hand before throwing, because the Finally below
                ' only closes handles and releases no memory.
                Marshal.FreeHGlobal(lSysActions)
                Throw New Exception(String.Format _
                ("Unable to allocate memory, error was: 0x{0:X}", Marshal.GetLastWin32Error()))
            End If

            Marshal.StructureToPtr(fa, lpInfo, False)

            ' Hands the failure-actions header (and through it the action array) to the service. A
            ' False result frees both blocks and throws the last Win32 error.
            If ChangeServiceConfig2(schService, 2, lpInfo) = False Then
                Marshal.FreeHGlobal(lpInfo)
                Marshal.FreeHGlobal(lSysActions)
                Throw New Exception(String.Format _
                ("Error setting service config, error was: 0x{0:X}", Marshal.GetLastWin32Error()))
            End If

            ' Once the call has returned, the unmanaged copies are no longer needed, so both
            ' blocks are released in the success path too.
            Marshal.FreeHGlobal(lpInfo)
            Marshal.FreeHGlobal(lSysActions)

            ' WriteEntry with an unregistered source tries to create that source, which needs
            ' administrative rights.
            EventLog.WriteEntry("MyService", "Service modification completed")

        Catch ex As Exception
            ' Errors are swallowed here after logging, so the button handler never sees a failure.
            EventLog.WriteEntry("MyService", ex.Message)

        Finally
            ' Runs on success and failure alike, and closes only the handles that were actually
            ' opened, the service before the manager.
            If schService <> IntPtr.Zero Then
                CloseServiceHandle(schService)
            End If
            If schSCManager <> IntPtr.Zero Then
                CloseServiceHandle(schSCManager)
            End If
        End Try


    End Function

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        ' The function's result is ignored; the outcome is visible only in the event log.
        changeServiceRecovery()
    End Sub



    ''' <summary>
    ''' Asks FormatMessage for the system text of errorCode, with language id 0 and no insert
    ''' arguments. The text comes back through lpMsgBuf as marshalled by the FormatMessage
    ''' declaration. A zero return, meaning no text was produced, raises an exception naming the
    ''' code.
    ''' </summary>
    Shared Function GetErrorMessage(ByVal errorCode As Integer) As String


        Dim flags As Integer = &H100 Or &H1000 Or &H200

        Dim messageSize As Integer = 255
        Dim lpMsgBuf As String = Nothing
        Dim dwFlags As Integer = flags

        Dim lpSource As IntPtr = IntPtr.Zero
        Dim lpArguments As IntPtr = IntPtr.Zero

        Dim retVal As Integer = FormatMessage(dwFlags, lpSource, errorCode, 0, lpMsgBuf, messageSize, lpArguments)

        If 0 = retVal Then
            Throw New System.Exception("Failed to format message for error code " + errorCode.ToString() + ". ")
        End If


        Return lpMsgBuf


    End Function

    ' Validates user credentials
    ' Part of the System.DirectoryServices.AccountManagement Namespace
    Public Shared Function ValidateW(ByVal UserName As String, ByVal Password As String) As Boolean
        Try
            Dim boolReturnValue As Boolean = False
            Dim domainName As String = ""
            Dim ctxType As ContextType = ContextType.Domain
            If UserName.IndexOf("\") <> -1 Then
                ' Only the first two parts are used, so in "a\b\c" the domain is a and the user is
                ' b.
                Dim arrCredential() As String = UserName.Split("\")
                domainName = arrCredential(0)
                UserName = arrCredential(1)
            End If
            ' Set domain name to machine if not specified
            If domainName.Length = 0 Then
                domainName = System.Environment.MachineName()
                ctxType = ContextType.Machine
            End If

            ' Tests credentials against specified domain, or the local machine
            Using dirctxt As New PrincipalContext(ctxType, domainName)
                boolReturnValue = dirctxt.ValidateCredentials(UserName, Password)
            End Using
            Return boolReturnValue
        Catch ex As Exception
            ' Unlike the other handlers, this always shows a message box, whatever show_error is,
            ' and writes nothing to the log.
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function


    Private Sub bleFileOCRed_OpenLink(ByVal sender As System.Object, _
       ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleFileOCRed.OpenLink

        Try
            ' Each of the four OCR link handlers opens the same summary form modally and differs
            ' only in the OCRlist value it passes, which selects the list to show.
            Dim objOCR As New frmOCRSummary(frmOCRSummary.OCRlist.FileOCRed)
            objOCR.ShowDialog()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub hleNotmarkedOCR_OpenLink(ByVal sender As System.Object, _
       ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleNotmarkedOCR.OpenLink
        Try
            ' ShowDialog blocks until the summary form closes, so only one summary can be open at
            ' a time.
            Dim objOCR As New frmOCRSummary(frmOCRSummary.OCRlist.NotMarkedOCR)
            objOCR.ShowDialog()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub bleFailedOCR_OpenLink(ByVal sender As System.Object, _
       ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleFailedOCR.OpenLink
        Try
            Dim objOCR As New frmOCRSummary(frmOCRSummary.OCRlist.FailedOCRed)
            objOCR.ShowDialog()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub hlePendingOCR_OpenLink(ByVal sender As System.Object, _
       ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hlePendingOCR.OpenLink
        Try
            Dim objOCR As New frmOCRSummary(frmOCRSummary.OCRlist.PendingOCRed)
            objOCR.ShowDialog()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the caption in the first column of the newly focused node to a tab Tag through
    ''' selectTab. Captions with no matching Case leave the current tab as it is.
    ''' </summary>
    Private Sub trvleft_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvleft.FocusedNodeChanged
        Try


            Select Case e.Node(0).ToString
                Case "Services"
                    selectTab("SERVICE")
                Case "OCR"
                    selectTab("OCR")
                Case "Users/Groups"
                    ' Several nodes hide themselves once chosen. Focusing the first child of a
                    ' group node raises this handler again for that child, so the child's own case
                    ' also runs.
                    e.Node.Visible = False
                    selectTab("USER")
                    e.Node.ExpandAll()
                    trvleft.SetFocusedNode(e.Node.Nodes.FirstNode)
                Case "Users"
                    e.Node.Visible = False
                    selectTab("USER")
                Case "Groups"
                    e.Node.Visible = False
                    selectTab("GROUPS")
                Case "AD Settings"
                    e.Node.Visible = False
                    selectTab("AD")
                Case "Profiles/Indexes"
                    selectTab("PROFILE")
                Case "Connected Users"
                    e.Node.Visible = False
                    selectTab("CLIENT")
                Case "Watch Folders"
                    selectTab("WF")
                Case "Audit Trail"
                    e.Node.Visible = False
                    selectTab("AUDITTRAIL")
                Case "Others"
                    selectTab("OTHER")
                Case "Licensing"
                    selectTab("LICENCE")
                Case "About"
                    selectTab("ABOUT")
                Case "Repository"
                    selectTab("REPOSITORY")
                    e.Node.ExpandAll()
                    trvleft.SetFocusedNode(e.Node.Nodes.FirstNode)
                ' Settings and Repository share the same tab.
                Case "Settings"
                    selectTab("REPOSITORY")
                Case "Email Alerts"
                    selectTab("EMAILALERT")
                    ' The email alert controls follow chkEnableEmailAlerts each time this node is
                    ' chosen, so they match the box even if it changed while another tab was
                    ' shown.
                    txtEmailCheckFreq.Enabled = chkEnableEmailAlerts.Checked
                    grpClientEmail.Enabled = chkEnableEmailAlerts.Checked
                    grpServerEmail.Enabled = chkEnableEmailAlerts.Checked
                    grpbroadcast.Enabled = chkEnableEmailAlerts.Checked
                Case "Email Setup"
                    selectTab("EMAILSETUP")
                    ' The email settings are reloaded on every visit to this node, not only the
                    ' first time.
                    LoadEmailAlertSettings()
                Case "Alerts"
                    selectTab("EMAILALERT")
                    e.Node.ExpandAll()
                    trvleft.SetFocusedNode(e.Node.Nodes.FirstNode)
                Case "Backup"
                    selectTab("BR")
                Case "Restore"
                    selectTab("RESTORE")
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does a linear search of the page Tags and selects the first page whose Tag equals the given
    ''' text. If no page matches, the current page stays selected and nothing is reported.
    ''' </summary>
    Public Sub selectTab(ByVal tag As String)
        Try
            For Each tab As DevExpress.XtraTab.XtraTabPage In tcServer.TabPages
                If CType(tab, DevExpress.XtraTab.XtraTabPage).Tag = tag Then
                    tcServer.SelectedTabPage = tab
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The column lookups by name depend on the grid having built its columns from the DataTable's
    ''' column names when DataSource was set. They must therefore stay in step with the names used
    ''' in TableService.
    ''' </summary>
    Public Sub ServiceControll()
        Try


            gcServices.DataSource = TableService()

            ' The dropdown menus of these four buttons are turned off, so each acts as a plain
            ' button.
            btnChangeLogon.ShowMenu = False
            btnStart.ShowMenu = False
            btnStop.ShowMenu = False
            btnRestart.ShowMenu = False

            gvServices.Columns("Name").OptionsColumn.AllowEdit = False
            gvServices.Columns("Status").OptionsColumn.AllowEdit = False
            gvServices.Columns("Logon As*").OptionsColumn.AllowEdit = False
            ' The image columns stay editable so their cells can respond to clicks, while the
            ' three text columns are read-only.
            gvServices.Columns("Change").OptionsColumn.AllowEdit = True
            gvServices.Columns("Start").OptionsColumn.AllowEdit = True
            gvServices.Columns("Stopped").OptionsColumn.AllowEdit = True
            gvServices.Columns("Restart").OptionsColumn.AllowEdit = True
            gvServices.Columns("Name").Caption = "Service Name"

            gvServices.Columns("Status").Width = 75
            gvServices.Columns("Logon As*").BestFit()
            gvServices.Columns("Change").Width = 10

            gvServices.Columns("Change").OptionsColumn.ShowCaption = False
            gvServices.Columns("Start").Width = 10


            gvServices.Columns("Start").OptionsColumn.ShowCaption = False
            gvServices.Columns("Stopped").Width = 10


            gvServices.Columns("Stopped").OptionsColumn.ShowCaption = False
            gvServices.Columns("Restart").Width = 10


            gvServices.Columns("Restart").OptionsColumn.ShowCaption = False

            ' The Name column takes whatever width is left. For example, a grid 600 pixels wide
            ' gives 600 − 220 = 380 pixels.
            gvServices.Columns("Name").Width = gcServices.Width - 220


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a seven-column table with a row for the file server and the OCR service, and a third
    ''' row for the SQL Server instance only when blnSQLhandleByUS is True. Each status comes from
    ''' chkServices using a short key, and the logon comes from getServiceLogon using the real
    ''' service name. Running and stopped rows differ only in the Start and Stopped images. On an
    ''' exception the function logs and returns Nothing.
    ''' </summary>
    Public Function TableService() As DataTable
        Try
            Dim blnserviceStarted As Boolean
            Dim drServices As DataRow
            Dim tblServices As New DataTable
            ' An upper bound of 6 gives seven slots, indexes 0 to 6, one for each column below.
            Dim clmServices(6) As DataColumn
            clmServices(0) = New DataColumn("Name", Type.GetType("System.String")) '0
            clmServices(1) = New DataColumn("Status", Type.GetType("System.String")) '1
            clmServices(2) = New DataColumn("Logon As*", Type.GetType("System.String")) '2
            ' The four action columns are typed Object so they can hold the Image objects taken
            ' from ImageService.
            clmServices(3) = New DataColumn("Change", Type.GetType("System.Object"))
            clmServices(4) = New DataColumn("Start", Type.GetType("System.Object"))
            clmServices(5) = New DataColumn("Stopped", Type.GetType("System.Object"))
            clmServices(6) = New DataColumn("Restart", Type.GetType("System.Object"))
            tblServices.Columns.AddRange(clmServices)
            Dim strLogon As String
            blnserviceStarted = chkServices("fileserver")
            strLogon = getServiceLogon("DranoLiaileServer")
            ' Since the value is Boolean, the ElseIf branch is taken in exactly the cases a plain
            ' Else would be.
            If blnserviceStarted = True Then
                drServices = tblServices.NewRow
                drServices("Name") = "Melranex File Server"
                drServices("Status") = "Running"
                drServices("Logon As*") = strLogon
                drServices("Start") = ImageService.Images(10)
                drServices("Stopped") = ImageService.Images(7)
                drServices("Restart") = ImageService.Images(8)
                drServices("Change") = ImageService.Images(13)
                tblServices.Rows.Add(drServices)
            ElseIf blnserviceStarted = False Then
                drServices = tblServices.NewRow
                drServices("Name") = "Melranex File Server"
                drServices("Status") = "Stopped"
                drServices("Logon As*") = strLogon
                drServices("Start") = ImageService.Images(6)
                drServices("Stopped") = ImageService.Images(12)
                drServices("Restart") = ImageService.Images(8)
                drServices("Change") = ImageService.Images(13)

                tblServices.Rows.Add(drServices)
            End If

            blnserviceStarted = chkServices("ocrservice")
            strLogon = getServiceLogon("MelranexOCRPro")
            If blnserviceStarted = True Then
                drServices = tblServices.NewRow
                drServices("Name") = "OCR Service"
                drServices("Status") = "Running"
                drServices("Logon As*") = strLogon
                drServices("Start") = ImageService.Images(10)
                drServices("Stopped") = ImageService.Images(7)
                drServices("Restart") = ImageService.Images(8)
                drServices("Change") = ImageService.Images(13)
                tblServices.Rows.Add(drServices)
            ElseIf blnserviceStarted = False Then
                drServices = tblServices.NewRow
                drServices("Name") = "OCR Service"
                drServices("Status") = "Stopped"
                drServices("Logon As*") = strLogon
                drServices("Start") = ImageService.Images(6)
                drServices("Stopped") = ImageService.Images(12)
                drServices("Restart") = ImageService.Images(8)
                drServices("Change") = ImageService.Images(13)
                tblServices.Rows.Add(drServices)
            End If

            ' The SQL Server row appears only when this flag is set. Otherwise the grid lists just
            ' the two services above.
            If blnSQLhandleByUS = True Then
                blnserviceStarted = chkServices("sqlservices")
                strLogon = getServiceLogon("MSSQL$ZENVAVAN")
                If blnserviceStarted = True Then
                    drServices = tblServices.NewRow
                    drServices("Name") = "MS SQL Server(Melranex)"
                    drServices("Status") = "Running"
                    drServices("Logon As*") = strLogon
                    drServices("Start") = ImageService.Images(10)
                    drServices("Stopped") = ImageService.Images(7)
                    drServices("Restart") = ImageService.Images(8)
                    drServices("Change") = ImageService.Images(13)
                    tblServices.Rows.Add(drServices)
                ElseIf blnserviceStarted = False Then
                    drServices = tblServices.NewRow
                    drServices("Name") = "MS SQL Server(Melranex)"
                    drServices("Status") = "Stopped"
                    drServices("Logon As*") = strLogon
                    drServices("Start") = ImageService.Images(6)
                    drServices("Stopped") = ImageService.Images(12)
                    drServices("Restart") = ImageService.Images(8)
                    drServices("Change") = ImageService.Images(13)
                    tblServices.Rows.Add(drServices)
                End If


            End If

            Return tblServices
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Maps the display name in the focused row to the real service name and a short key, then
    ''' shows the logon dialog modally and disposes it. The grid refresh and the new database object
    ''' below run after every click, even when no name matched.
    ''' </summary>
    Private Sub btnChangeLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            Dim strservicename As String = gvServices.GetFocusedRowCellValue("Name").ToString

            If strservicename = "Melranex File Server" Then
                Dim objsrvChangelogon As New frmSrvChangeLogon("DranoLiaileServer", "fileserver")
                objsrvChangelogon.ShowDialog()
                objsrvChangelogon.Dispose()
            ElseIf strservicename = "OCR Service" Then
                Dim objsrvChangelogon As New frmSrvChangeLogon("MelranexOCRPro", "ocrservice")
                objsrvChangelogon.ShowDialog()
                objsrvChangelogon.Dispose()

            ElseIf strservicename = "Melranex Jobs" Then
            ElseIf strservicename = "MS SQL Server(Melranex)" Then
                Dim objsrvChangelogon As New frmSrvChangeLogon("MSSQL$ZENVAVAN", "sqlservices")
                objsrvChangelogon.ShowDialog()
                objsrvChangelogon.Dispose()
            End If
            RefreshIcon()
            ' Rebuilding the grid is what makes the changed logon account visible in the Logon As*
            ' column.
            ServiceControll()
            objDB = New DBOperation.clsSQLDBOperation(connectionString)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Counts UserMaster rows flagged as logged in, but only while objDB's connection is open. A
    ''' closed connection or any exception gives 0, so 0 does not tell "nobody logged in" apart from
    ''' "could not check".
    ''' </summary>
    Public Function userLoggedInCount() As Integer
        Try

            If objDB.sqlcon.State = ConnectionState.Open Then
                Return objDB.cmdExecuteScalar("select count(userid) from UserMaster where login='1'", False)
            Else
                Return 0
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return 0
        End Try

    End Function



End Class
