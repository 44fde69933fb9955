' Dialog that shows one Windows service's name, description, state and start mode, and lets the
' user switch its logon between LocalSystem and a named account with a password. Load records the
' current logon in oldStatus and oldLogon. btnOK_Click compares the radio choice and text boxes
' against those values, runs chkValidation for an account, then calls changeLogon. changeLogon
' stops any of three named services that is running, applies the logon through WMI
' Win32_Service.Change, and then restarts the service. The dialog returns OK only when nothing
' changed or when changeLogon succeeded.
Imports GalbeRio.ModMain
Imports System.Security.Principal
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Management
Imports DevExpress.XtraEditors

Public Class frmSrvChangeLogon
    ''' <summary>
    ''' Service name and status text passed to the constructor; strStatus is only interpreted
    ''' through chkServices.
    ''' </summary>
    Dim strSerName, strStatus As String
    ''' <summary>
    ''' WMI object for the service, created afresh on each changeLogon call.
    ''' </summary>
    Dim services As ManagementObject
    Dim blnChangeLogon As Boolean = False
    ''' <summary>
    ''' Logon type found at load, numbered like rgLocalAccount's index (0 for LocalSystem, 1 for an
    ''' account), so btnOK_Click can compare the two directly.
    ''' </summary>
    Dim oldStatus As Integer
    ''' <summary>
    ''' Only assigned when the loaded logon isn't LocalSystem; forward slashes are turned into
    ''' backslashes to match the form the text box uses.
    ''' </summary>
    Dim oldLogon As String
    Public Sub New(ByVal serName As String, ByVal status As String)
        strSerName = serName
        strStatus = status
        InitializeComponent()
    End Sub
    Private Sub frmSrvChangeLogon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Me.Text = strDVTitleLongServer

            lblName1.Text = strSerName
            lblDesc1.Text = getSerDescription(strSerName)
            lblDesc1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
            If chkServices(strStatus) Then
                lblStatus1.Text = "Running"
            Else
                lblStatus1.Text = "Stopped"
            End If
            lblStartType1.Text = getSerStartMode(strSerName)

            ' Any logon other than the exact text LocalSystem is treated as an account.
            If getServiceLogon(strSerName) = "LocalSystem" Then
                oldStatus = 0 'local system
                rgLocalAccount.SelectedIndex = 0
            Else
                oldStatus = 1 'localAccount
                oldLogon = getServiceLogon(strSerName).Replace("/", "\")
                ' Setting the index to 1 can raise rgLocalAccount_SelectedIndexChanged, which
                ' fills txtLogonAs with the current Windows user; assigning oldLogon on the next
                ' line puts the service's own account back.
                rgLocalAccount.SelectedIndex = 1
                txtLogonAs.Text = oldLogon
            End If
        Catch ex As Exception
            ' Load failures are logged and only shown when show_error is set; the form still opens
            ' with whatever fields were already filled.
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Function chkValidation() As Boolean
        Try
            ' Trimmed checks reject passwords of spaces only. The password is compared and sent
            ' as typed.
            If (txtPwd.Text.Trim = "" Or txtConPwd.Text.Trim = "") Then
                XtraMessageBox.Show(Message("ER19"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If

            If txtPwd.Text <> txtConPwd.Text Then
                XtraMessageBox.Show(Message("BR10"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            End If

            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            ' An unexpected error counts as a failed check, so btnOK_Click stops before changing
            ' anything.
            Return False
        End Try
    End Function

    Private Sub rgLocalAccount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgLocalAccount.SelectedIndexChanged
        Try
            ' Index 0 is LocalSystem, which needs no name or password, so the account panel is
            ' disabled.
            If rgLocalAccount.SelectedIndex = 0 Then
                pnlLocalAccount.Enabled = False
            Else
                pnlLocalAccount.Enabled = True
                ' Choosing an account overwrites the name box with the current Windows user,
                ' discarding any earlier text.
                txtLogonAs.Text = WindowsIdentity.GetCurrent.Name.Replace("/", "\")
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Example: a service loaded as an account (oldStatus 1) and switched to index 0
            ' differs from oldStatus, so it counts as a change and goes to changeLogon without
            ' password checks. If it stays at index 1 with the same name in different case and a
            ' blank password, nothing changes, and the dialog closes with OK without touching the
            ' service.
            blnChangeLogon = False
            If rgLocalAccount.SelectedIndex <> oldStatus Then
                blnChangeLogon = True
            ElseIf rgLocalAccount.SelectedIndex = 1 Then
                ' Reaching here means the loaded type was also 1, so oldLogon has been set. Its
                ' value is the service's logon account, the same value filled into txtLogonAs at load.
                ' Keeping that name with an empty password counts as no change.
                If oldLogon.ToLower <> txtLogonAs.Text.Trim.ToLower Then
                    blnChangeLogon = True
                ElseIf txtPwd.Text.Trim <> "" Then
                    blnChangeLogon = True
                End If
            End If

            If blnChangeLogon Then
                If rgLocalAccount.SelectedIndex = 1 Then
                    ' Only an account needs a password; LocalSystem skips chkValidation.
                    If Not chkValidation() Then Exit Sub
                End If

                ' On failure DialogResult stays unset, so the dialog remains open for another try.
                If Not changeLogon(strSerName) Then Exit Sub
            End If
            ' Reached both when nothing changed and when changeLogon succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Function changeLogon(ByVal strSerName As String) As Boolean
        Try
            ' Each of the three known services is stopped before the change, because a service
            ' picks up a new logon only when it next starts.
            If strSerName = "MelranexOCRPro" Then
                Dim ocrFlag As Object = Nothing
                ' Any exception opening or reading this key is caught by the outer handler, which
                ' shows ER22 and returns False.
                Using ocrKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
                    ocrFlag = ocrKey.GetValue("OCRService")
                End Using
                ' When the OCRService value is False, the method returns False at once with no
                ' message, leaving the service and its logon as they were.
                If ocrFlag = False Then
                    Return False
                Else
                    docsOCRSB.Refresh()
                    If docsOCRSB.Status = ServiceProcess.ServiceControllerStatus.Running Then
                        docsOCRSB.Stop()
                        ' The dialog waits up to a minute for the service to stop.
                        docsOCRSB.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                    End If
                End If
            ElseIf strSerName = "DranoLiaileServer" Then
                docsFileServer.Refresh()
                If docsFileServer.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    docsFileServer.Stop()
                    docsFileServer.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                End If

                Try
                    ' Every process named dvPro is killed after the service stops; kill errors are
                    ' ignored so a process that can't be ended doesn't block the logon change.
                    For Each p As Process In Process.GetProcessesByName("dvPro")
                        p.Kill()
                        p.Dispose()
                    Next
                Catch exTask As Exception

                End Try
            ElseIf strSerName = "MSSQL$ZENVAVAN" Then
                docsSQL.Refresh()
                If docsSQL.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    docsSQL.Stop()
                    docsSQL.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                End If

                Try
                    ' As for the file server, dvPro is closed while the SQL instance is down and
                    ' relaunched after the restart below.
                    For Each p As Process In Process.GetProcessesByName("dvPro")
                        p.Kill()
                        p.Dispose()
                    Next
                Catch exTask As Exception

                End Try
            End If

            ' The WMI path selects the service by its key property Name.
            Dim myLocalPath As String = String.Format("Win32_Service.Name='{0}'", strSerName)

            services = New ManagementObject(New ManagementPath(myLocalPath))

            ' Entries left as Nothing are passed as null, which Win32_Service.Change treats as
            ' leaving that setting unchanged; index 6 is StartName and index 7 is StartPassword.
            Dim args(11) As Object
            Dim logonFailed As Boolean = False
            If rgLocalAccount.SelectedIndex = 0 Then
                Try
                    args(6) = "LocalSystem"
                    args(7) = ""
                    services.InvokeMethod("Change", args)
                    ' For the SQL instance, a second Change call built from the method's parameter
                    ' object sets DesktopInteract to True after the switch to LocalSystem.
                    If strSerName = "MSSQL$ZENVAVAN" Then ' Set to interact with Desktop
                        Dim inParams As ManagementBaseObject = services.GetMethodParameters("Change")
                        inParams("DesktopInteract") = True
                        services.InvokeMethod("Change", inParams, Nothing)
                    End If
                Catch ex As Exception
                    WriteLogServer(ex.ToString())
                    If show_error Then MessageBox.Show(ex.ToString())
                    XtraMessageBox.Show(Message("ER21") & " " & ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    WaitCursor()
                    ' Failure is recorded rather than returned, so the service is still restarted
                    ' below.
                    logonFailed = True
                End Try
            End If

            If rgLocalAccount.SelectedIndex = 1 Then

                Try
                    ' DesktopInteract is cleared before the account change, undoing what the
                    ' LocalSystem branch sets for this instance.
                    If strSerName = "MSSQL$ZENVAVAN" Then
                        Dim inParams As ManagementBaseObject = services.GetMethodParameters("Change")
                        inParams("DesktopInteract") = False
                        services.InvokeMethod("Change", inParams, Nothing)
                    End If
                    args(6) = txtLogonAs.Text.Trim
                    args(7) = txtPwd.Text
                    Dim changeResult As Object = services.InvokeMethod("Change", args)
                    ' A nonzero WMI return code is turned into an exception so it takes the same
                    ' ER20 path as a thrown error.
                    If Convert.ToUInt32(changeResult) <> 0 Then Throw New ApplicationException("Win32_Service.Change returned " & changeResult.ToString())
                Catch ex As Exception
                    WriteLogServer(ex.ToString())
                    If show_error Then MessageBox.Show(ex.ToString())
                    XtraMessageBox.Show(Message("ER20") & " " & ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    WaitCursor()
                    logonFailed = True
                End Try

            End If

            ' The restart runs even when logonFailed is set, so a service stopped above comes back
            ' with whichever logon it now has.
            Try
                If strSerName = "MelranexOCRPro" Then
                    docsOCRSB.Refresh()

                    If docsOCRSB.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        docsOCRSB.Start()
                        docsOCRSB.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If
                ElseIf strSerName = "DranoLiaileServer" Then
                    docsFileServer.Refresh()

                    If docsFileServer.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        docsFileServer.Start()
                        docsFileServer.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                    Try
                        ' dvPro.exe is relaunched from the application's folder once the service
                        ' is back; launch errors are ignored and the process handle is released at
                        ' once.
                        Dim myProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(Application.StartupPath & "\dvPro.exe")
                        If myProcess IsNot Nothing Then myProcess.Dispose()
                    Catch exTask As Exception

                    End Try
                ElseIf strSerName = "MSSQL$ZENVAVAN" Then
                    docsSQL.Refresh()

                    If docsSQL.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        docsSQL.Start()
                        docsSQL.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                    Try
                        Dim myProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start(Application.StartupPath & "\dvPro.exe")
                        If myProcess IsNot Nothing Then myProcess.Dispose()
                    Catch exTask As Exception

                    End Try
                End If
            Catch ex As Exception
                WriteLogServer(ex.ToString())
                If show_error Then MessageBox.Show(ex.ToString())
                XtraMessageBox.Show(Message("ER21") & " " & ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                WaitCursor()
                ' A restart failure returns False even if the logon change itself succeeded.
                Return False
            End Try
            Return Not logonFailed
        Catch ex As Exception
            ' Errors outside the inner handlers, including those from stopping services or reading
            ' the registry, end here with ER22 and a False result.
            WriteLogServer(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
            XtraMessageBox.Show(Message("ER22") & " " & ex.Message, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            WaitCursor()
            Return False
        End Try
    End Function

End Class
