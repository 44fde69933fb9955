' Shows OCR licensing and backlog figures on this settings form, and keeps the OCR scheduling
' controls in step with values under one HKLM registry key. It also reflects the state of the
' file-server, OCR and optional SQL Server Windows services in the start/stop buttons, tabs and
' tree. Display_OCR reads the registry and a stored procedure to fill the OCR panel. The teTo,
' teFrom and spCPU handlers write edits back to the same key and switch the run-mode radio group.
' RefreshIcon calls Refresh_Service to rebuild the ServiceController fields before reading their
' Status. btnStart_Click starts the service for the focused grid row, then refreshes buttons, tab
' visibility and the database object.
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Sockets
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Threading.Thread
Imports System.Management
Imports System.ServiceProcess
Imports Microsoft.Search.Interop
Imports Microsoft.Win32
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo.Agent
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DBOperation
Imports GalbeRio.ModMain
Imports TaskScheduler
Imports GdPicture

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Display Function"

    ''' <summary>
    ''' Fills the OCR panel in a fixed order: licence label, service on/off radio, PDF-import
    ''' checkbox, per-state file counts, hyperlink positions, then the run-mode controls. Any
    ''' exception is logged and the rest of the panel is left as it was.
    ''' </summary>
    Public Sub Display_OCR()


        Try

            Dim strOCRStatus As String = OCR_Status()

            If strOCRStatus = "Trial" Then

                ' The stored page count is encrypted, so it is decrypted before use. Remaining
                ' pages are 100 minus Val of the result: a count of "37" shows "Trial (63 pages
                ' remaining)". Val yields 0 for non-numeric text, which would show 100.
                Dim strpageCnt As String = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Opcnt"))
                strpageCnt = Decrypt(strpageCnt, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER__", 192)
                If strpageCnt IsNot Nothing Then
                    OCRStatus.Text = "Trial (" & (100 - Val(strpageCnt)).ToString & " pages remaining)"
                Else
                    OCRStatus.Text = "Trial"
                End If
                OCRStatus.ForeColor = Color.Black

            ElseIf strOCRStatus = "Trial Expired" Then

                OCRStatus.Text = "Trial Expired"
                OCRStatus.ForeColor = Color.Red

            ElseIf strOCRStatus = "Activated" Then

                OCRStatus.Text = "Activated"
                OCRStatus.ForeColor = Color.Green

            End If
            ' OCRService is stored as text ("True" is written by btnStart_Click) and compared
            ' late-bound against a Boolean. Index 1 means off and index 0 means on. A value
            ' matching neither branch leaves the radio group unchanged.
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = False Then

                rgOCRService.SelectedIndex = 1

            ElseIf Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = True Then

                rgOCRService.SelectedIndex = 0

            End If
            ' Events are locked while the stored value is loaded, so the checkbox's change
            ' handlers do not fire as if the user had edited it.
            ceOCRPDF.Properties.LockEvents()


            ' A missing or non-Boolean value makes this assignment throw. The empty Catch swallows
            ' that and leaves the checkbox as it was, instead of aborting the whole panel.
            Try
                ceOCRPDF.Checked = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRPDFImports")
            Catch ex As Exception
            End Try

            ceOCRPDF.Properties.UnLockEvents()
            Dim alParam As ArrayList = New ArrayList
            Dim alParamType As ArrayList = New ArrayList

            ' The stored procedure takes a single parameter named TYPE with type code 5. Its rows
            ' come back in a table named "OCR" with NAME and CNT columns.
            alParam.Add("TYPE")
            alParamType.Add(5)

            Dim ds As DataSet = objDB.storeProcedureDataset("FillOCRSummary", alParam, alParamType, "OCR", Nothing, Nothing, Nothing)
            ' All four counters start at 0 because the pending and not-marked counters are built
            ' by adding rows together, and states with no row must still show a number.
            lblFileOCRed.Text = CInt(0)
            lblPendingOCR.Text = CInt(0)
            lblFailedOCR.Text = CInt(0)
            lblNotmarkedOCR.Text = CInt(0)

            For Each dr As DataRow In ds.Tables("OCR").Rows
                If Not dr("NAME") Is DBNull.Value Then

                    ' Pending is IMPORTOCR plus SCANOCR (for example 4 + 6 shows 10), and
                    ' not-marked is the sum of both DONOTOCR kinds. Rows with any other NAME, or a
                    ' null NAME, are ignored.
                    Select Case dr("NAME")
                        Case "OCRED"
                            lblFileOCRed.Text = dr("CNT")
                        Case "IMPORTOCR"
                            lblPendingOCR.Text = dr("CNT")
                        Case "SCANOCR"
                            lblPendingOCR.Text = CInt(lblPendingOCR.Text) + (dr("CNT"))
                        Case "FAILURE"
                            lblFailedOCR.Text = dr("CNT")
                        Case "DONOTOCRSCAN", "DONOTOCRIMPORT"
                            lblNotmarkedOCR.Text = CInt(lblNotmarkedOCR.Text) + (dr("CNT"))
                    End Select
                End If
            Next

            ' Each hyperlink sits 10 px right of its count label's current width and 3 px higher.
            ' This must run after the counts are written so the links follow the number's length.
            hleFileOCRed.Location = New Point(lblFileOCRed.Location.X + lblFileOCRed.Width + 10, lblFileOCRed.Location.Y - 3)
            hlePendingOCR.Location = New Point(lblPendingOCR.Location.X + lblPendingOCR.Width + 10, lblPendingOCR.Location.Y - 3)
            hleFailedOCR.Location = New Point(lblFailedOCR.Location.X + lblFailedOCR.Width + 10, lblFailedOCR.Location.Y - 3)
            hleNotmarkedOCR.Location = New Point(lblNotmarkedOCR.Location.X + lblNotmarkedOCR.Width + 10, lblNotmarkedOCR.Location.Y - 3)

            ' Run mode 1 selects the first radio option directly. Modes 2 and 3 do not set the
            ' radio themselves: assigning teTo/teFrom or spCPU fires their EditValueChanged
            ' handlers. Those handlers select index 1 or 2 and write the same values back to the
            ' registry.
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRRunMode") = 1 Then
                rgOCRProcess.SelectedIndex = 0
            ElseIf Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRRunMode") = 2 Then
                Dim operationStartTime, operationEndTime As String
                operationStartTime = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRStart"))
                operationEndTime = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCREnd"))
                ' Stored times are "HH:mm": characters 0–1 are the hour and 3–4 the minute, so
                ' "22:30" becomes 22:30 today. teTo takes OCRStart and teFrom takes OCREnd,
                ' matching what their handlers save.
                teTo.EditValue = New DateTime(Now.Year, Now.Month, Now.Day, CInt(operationStartTime.Substring(0, 2)), CInt(operationStartTime.Substring(3, 2)), 0, DateTimeKind.Local)
                teFrom.EditValue = New DateTime(Now.Year, Now.Month, Now.Day, CInt(operationEndTime.Substring(0, 2)), CInt(operationEndTime.Substring(3, 2)), 0, DateTimeKind.Local)
            ElseIf Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRRunMode") = 3 Then
                spCPU.EditValue = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRCPU")
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Editing the start time selects the scheduled option (index 1) and saves the time as "HH:mm"
    ''' under OCRStart. A non-DateTime value, such as a cleared editor, is not written.
    ''' </summary>
    Private Sub teTo_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles teTo.EditValueChanged
        If rgOCRProcess.SelectedIndex <> 1 Then
            rgOCRProcess.SelectedIndex = 1
        End If
        If TypeOf teTo.EditValue Is DateTime Then
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRStart", Format(teTo.EditValue, "HH:mm"))
        End If
    End Sub

    ''' <summary>
    ''' Mirror of teTo's handler: it selects index 1 and saves a DateTime edit as "HH:mm" under
    ''' OCREnd.
    ''' </summary>
    Private Sub teFrom_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles teFrom.EditValueChanged
        If rgOCRProcess.SelectedIndex <> 1 Then
            rgOCRProcess.SelectedIndex = 1
        End If
        If TypeOf teFrom.EditValue Is DateTime Then
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCREnd", Format(teFrom.EditValue, "HH:mm"))
        End If
    End Sub

    ''' <summary>
    ''' Any CPU edit selects the third option (index 2) and stores the raw spin value as OCRCPU.
    ''' Using closes the writable key handle afterwards.
    ''' </summary>
    Private Sub spCPU_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spCPU.EditValueChanged
        If rgOCRProcess.SelectedIndex <> 2 Then
            rgOCRProcess.SelectedIndex = 2
        End If
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
            key.SetValue("OCRCPU", spCPU.EditValue)
        End Using
    End Sub
    ''' <summary>
    ''' Builds new controllers on every call, replacing the shared fields, so the status read
    ''' afterwards is current. docsSQL is only created when blnSQLhandleByUS is set, and RefreshIcon
    ''' reads it only under that same flag.
    ''' </summary>
    Public Sub Refresh_Service()
        docsFileServer = New ServiceController("DranoLiaileServer")
        docsOCRSB = New ServiceController("MelranexOCRPro")
        Try
            docsFileServer.Refresh()
            docsOCRSB.Refresh()
            If blnSQLhandleByUS = True Then
                docsSQL = New ServiceController("MSSQL$ZENVAVAN")
                docsSQL.Refresh()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' UBound of the processes sharing this process's name is 0 when only this instance runs. With
    ''' two instances it is 1, which triggers the hand-off below.
    ''' </summary>
    Public Sub MelranexRunning()
        Try
            Dim i As Integer

            i = UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))

            If i > 0 Then
                ' The other instance's window handle is read from HKCU MelranexHandle and shown,
                ' then this process disposes the form and terminates.
                ShowWindow(Registry.CurrentUser.OpenSubKey("Software\Melranex", False).GetValue("MelranexHandle"), 1)
                ' After showing the other instance's window (show command 1), memory is trimmed,
                ' the form is disposed and End terminates this process at once.
                optimizeMemory()
                Me.Dispose()
                End

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub optimizeMemory()
        Try
            Dim Proc As Process = Process.GetCurrentProcess
            ' Passing -1 for both sizes asks Windows to trim the process's working set; no limit
            ' is set.
            SetProcessWorkingSetSize(Proc.Handle, -1, -1)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub showNotifyIcon()

    End Sub
    ''' <summary>
    ''' Each flag is 1 when its service is Stopped or StopPending and 0 otherwise. The flags are
    ''' combined with bitwise Or/And, and any non-zero result counts as True.
    ''' </summary>
    Public Sub RefreshIcon()
        Try
            Refresh_Service()
            If blnSQLhandleByUS = True Then
                Dim FileServerSet, OCRServiceSet, SQLServiceSet As Integer

                FileServerSet = If(docsFileServer.Status <> ServiceControllerStatus.Stopped AndAlso docsFileServer.Status <> ServiceControllerStatus.StopPending, 0, 1)

                OCRServiceSet = If(docsOCRSB.Status <> ServiceControllerStatus.Stopped AndAlso docsOCRSB.Status <> ServiceControllerStatus.StopPending, 0, 1)

                SQLServiceSet = If(docsSQL.Status <> ServiceControllerStatus.Stopped AndAlso docsSQL.Status <> ServiceControllerStatus.StopPending, 0, 1)
                ' Some service is stopped. The second set of flags is recomputed from the same
                ' statuses: if all are stopped only Start is enabled; if mixed, both buttons are
                ' enabled. Example: file server running, OCR stopped, SQL running gives 0 Or 1 Or
                ' 0 = 1 here and 0 And 1 And 0 = 0 below, so both are enabled.
                If FileServerSet Or OCRServiceSet Or SQLServiceSet Then
                    Dim FileServerUnset, OCRServiceUnset, SQLServiceUnset As Integer
                    FileServerUnset = If(docsFileServer.Status <> ServiceControllerStatus.Stopped AndAlso docsFileServer.Status <> ServiceControllerStatus.StopPending, 0, 1)

                    OCRServiceUnset = If(docsOCRSB.Status <> ServiceControllerStatus.Stopped AndAlso docsOCRSB.Status <> ServiceControllerStatus.StopPending, 0, 1)

                    SQLServiceUnset = If(docsSQL.Status <> ServiceControllerStatus.Stopped AndAlso docsSQL.Status <> ServiceControllerStatus.StopPending, 0, 1)

                    If FileServerUnset And OCRServiceUnset And SQLServiceUnset Then
                        btnStopAll.Enabled = False
                        btnStartAll.Enabled = True
                        btnStopAll.ImageIndex = 41
                        btnStartAll.ImageIndex = 38
                    Else
                        btnStopAll.Enabled = True
                        btnStartAll.Enabled = True
                        btnStartAll.ImageIndex = 38
                        btnStopAll.ImageIndex = 39
                    End If
                Else
                    ' Every service is running, so only Stop is enabled and Start shows its
                    ' disabled image (40).
                    btnStartAll.Enabled = False
                    btnStopAll.Enabled = True
                    btnStartAll.ImageIndex = 40
                    btnStopAll.ImageIndex = 39
                End If
            Else
                ' Same button logic without the SQL service. Only this path also switches the
                ' notify-area icon, to image 53, when both services are stopped.
                Dim FileServerSet, OCRServiceSet As Integer
                FileServerSet = If(docsFileServer.Status <> ServiceControllerStatus.Stopped AndAlso docsFileServer.Status <> ServiceControllerStatus.StopPending, 0, 1)

                OCRServiceSet = If(docsOCRSB.Status <> ServiceControllerStatus.Stopped AndAlso docsOCRSB.Status <> ServiceControllerStatus.StopPending, 0, 1)

                If FileServerSet Or OCRServiceSet Then
                    Dim FileServerignUnset, OCRServiceignUnset As Integer
                    FileServerignUnset = If(docsFileServer.Status <> ServiceControllerStatus.Stopped AndAlso docsFileServer.Status <> ServiceControllerStatus.StopPending, 0, 1)

                    OCRServiceignUnset = If(docsOCRSB.Status <> ServiceControllerStatus.Stopped AndAlso docsOCRSB.Status <> ServiceControllerStatus.StopPending, 0, 1)

                    If FileServerignUnset And OCRServiceignUnset Then
                        btnStopAll.Enabled = False
                        btnStartAll.Enabled = True
                        btnStopAll.ImageIndex = 41
                        btnStartAll.ImageIndex = 38
                        Dim bmpIcon As Bitmap = New Bitmap(imgFolder.Images(53))
                        ' GetHicon creates an unmanaged icon handle from the bitmap. After the
                        ' tray icon is assigned from it, the handle is passed to DestroyIcon.
                        Dim picHandle As IntPtr = bmpIcon.GetHicon()
                        Me.dvpNotifyIcon.Icon = Icon.FromHandle(picHandle)
                        DestroyIcon(picHandle)
                    Else
                        btnStopAll.Enabled = True
                        btnStartAll.Enabled = True
                        btnStartAll.ImageIndex = 38
                        btnStopAll.ImageIndex = 39
                    End If
                Else
                    btnStartAll.Enabled = False
                    btnStopAll.Enabled = True
                    btnStartAll.ImageIndex = 40
                    btnStopAll.ImageIndex = 39

                End If

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing beyond restoring the cursor if the focused row already shows "Running". Row 0
    ''' starts the file server and row 2 starts SQL Server. Row 1 starts SQL Server before the OCR
    ''' service and updates the status cells of both rows 1 and 3.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            WaitCursor()
            If gvServices.GetFocusedRowCellValue("Status").ToString = "Running" Then
                DefaultCursorSB()
                Exit Sub
            End If
            Select Case gvServices.FocusedRowHandle
                Case 0
                    Start_Service(Service.FileServer, True)
                    gvServices.SetRowCellValue(0, "Status", "Running")
                    gvServices.SetRowCellValue(0, "Start", ImageService.Images(10))
                    gvServices.SetRowCellValue(0, "Stopped", ImageService.Images(7))
                Case 1
                    Start_Service(Service.SQL_Server, True)
                    Start_Service(Service.OCRService, True)
                    ' Starting OCR from the grid also turns the OCRService setting on, when it is
                    ' stored as off, and calls Enable_OCRService.
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = False Then
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "True")
                        Enable_OCRService()
                    End If
                    gvServices.SetRowCellValue(1, "Status", "Running")
                    gvServices.SetRowCellValue(1, "Start", ImageService.Images(10))
                    gvServices.SetRowCellValue(1, "Stopped", ImageService.Images(7))
                    gvServices.SetRowCellValue(3, "Status", "Running")
                    gvServices.SetRowCellValue(3, "Start", ImageService.Images(10))
                    gvServices.SetRowCellValue(3, "Stopped", ImageService.Images(7))
                Case 2
                    Start_Service(Service.SQL_Server, True)
                    gvServices.SetRowCellValue(2, "Status", "Running")
                    gvServices.SetRowCellValue(2, "Start", ImageService.Images(10))
                    gvServices.SetRowCellValue(2, "Stopped", ImageService.Images(7))
            End Select
            RefreshIcon()
            ' Connect mode 3 always calls the restricted layout. Otherwise row 0 needs the SQL
            ' services and row 3 needs the file server for the full layout; any other row needs
            ' both.
            If strConnectMode = 3 Then
                Call showtab_change(False, Nothing)
            Else
                If gvServices.FocusedRowHandle = 0 Then
                    If chkServices("sqlservices") = True Then
                        Call showtab_change(True, gvServices.FocusedRowHandle)
                    Else
                        Call showtab_change(False, Nothing)
                    End If
                ElseIf gvServices.FocusedRowHandle = 3 Then

                    If chkServices("fileserver") = True Then
                        Call showtab_change(True, gvServices.FocusedRowHandle)
                    Else
                        Call showtab_change(False, Nothing)
                    End If
                Else
                    If chkServices("sqlservices") = False Or chkServices("fileserver") = False Then
                        Call showtab_change(False, Nothing)
                    Else
                        Call showtab_change(True, gvServices.FocusedRowHandle)
                    End If
                End If
            End If
            Call ServiceControll()
            DefaultCursorSB()
            ' The database object is rebuilt after the services change, so later queries use a
            ' fresh instance built from connectionString.
            objDB = New clsSQLDBOperation(connectionString)

        Catch ex As Exception
            DefaultCursorSB()
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' True makes every tab from index 1 visible, along with all top tree nodes, the children of
    ''' nodes 0 and 1, and the logout items; tab 0 is never touched. Callers pass Nothing for
    ''' rowhandle, which becomes 0, so False with Nothing gives the row-0 layout: only tabs 1 and
    ''' 10, and nodes 0 and 1 with their children 0 and 2.
    ''' </summary>
    Public Sub showtab_change(ByVal blnStatus As Boolean, ByVal rowhandle As Integer)
        Try
            Dim count As Integer
            Dim secondCount As Integer
            If blnStatus = True Then
                For count = 1 To tcServer.TabPages.Count - 1
                    tcServer.TabPages(count).PageVisible = True
                Next
                For count = 0 To trvleft.Nodes.Count - 1
                    trvleft.Nodes(count).Visible = True
                    If count = 1 Or count = 0 Then
                        For secondCount = 0 To trvleft.Nodes(count).Nodes.Count - 1
                            trvleft.Nodes(count).Nodes(secondCount).Visible = True
                        Next
                    End If
                Next
                hlnkLogOut.Visible = True
                popLogOutIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                For count = 1 To tcServer.TabPages.Count - 1
                    If rowhandle = 0 Or rowhandle = 3 Then
                        If count = 1 Or count = 10 Then
                            tcServer.TabPages(count).PageVisible = True
                        Else
                            tcServer.TabPages(count).PageVisible = False
                        End If
                    ElseIf rowhandle = 1 Or rowhandle = 2 Then
                        ' For rows 1 and 2 the inner loop shows every tab on each outer pass. The
                        ' end result is the same as showing them once.
                        For secondCount = 1 To tcServer.TabPages.Count - 1
                            tcServer.TabPages(secondCount).PageVisible = True
                        Next
                    Else
                        tcServer.TabPages(count).PageVisible = False
                    End If
                Next
                For count = 0 To trvleft.Nodes.Count - 1
                    If rowhandle = 0 Or rowhandle = 3 Then
                        If count = 1 Or count = 0 Then
                            trvleft.Nodes(count).Visible = True
                            For secondCount = 0 To trvleft.Nodes(count).Nodes.Count - 1
                                If secondCount = 0 Or secondCount = 2 Then
                                    trvleft.Nodes(count).Nodes(secondCount).Visible = True
                                Else
                                    trvleft.Nodes(count).Nodes(secondCount).Visible = False
                                End If

                            Next
                        Else
                            trvleft.Nodes(count).Visible = False
                        End If
                    ElseIf rowhandle = 1 Or rowhandle = 2 Then
                        For secondCount = 0 To trvleft.Nodes.Count - 1
                            trvleft.Nodes(secondCount).Visible = True
                        Next
                    Else
                        trvleft.Nodes(count).Visible = False
                    End If
                Next
                ' The logout link and menu item are hidden in every False case, even when rows 1
                ' and 2 make all tabs visible.
                hlnkLogOut.Visible = False
                popLogOutIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
            ' Runs after either branch, so it has the final say on the tree's visibility.
            ProfTreeVisiblity()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
