' Runs the server settings form: tab visibility tied to login, the stop and restart buttons for
' the file, OCR and SQL services listed in gvServices, tab-by-tab loading of settings, and the
' licence displays. Service actions ask for confirmation, change the service, update the grid row,
' then call RefreshIcon, showtab_change and ServiceControll. Tab changes dispatch on each page's
' Tag, and several pages first run CheckService, which hides every tab but the first when the file
' service is stopped. Licence views read registry values, pass them through Decrypt and show them
' as five-character groups joined by dashes. Handlers log exceptions through WriteLogServer and
' show them only when show_error is set.
Imports DBOperation
Imports GalbeRio
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports DevExpress.XtraEditors.Repository
Imports System.DirectoryServices

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Replaced with a new controller on every CheckService call, so it always reflects the most
    ''' recent check rather than a long-lived handle.
    ''' </summary>
    Public docsFileServer As ServiceProcess.ServiceController

#Region "handling Visibility of tabpages on login logout"
    ''' <summary>
    ''' The loops start at index 1, so the first tab page is never hidden or shown here and stays
    ''' reachable while logged out; only the later pages and the logout link and menu item follow
    ''' blnStatus.
    ''' </summary>
    Sub ShowTab(ByVal blnStatus As Boolean)
        Try
            If blnStatus = True Then
                For i As Int32 = 1 To tcServer.TabPages.Count - 1
                    tcServer.TabPages(i).PageVisible = True
                Next i
                hlnkLogOut.Visible = True
                popLogOutIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                For i As Int32 = 1 To tcServer.TabPages.Count - 1
                    tcServer.TabPages(i).PageVisible = False
                Next
                hlnkLogOut.Visible = False
                popLogOutIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Start/Stop/Restart Services"

    ''' <summary>
    ''' Returns at once when the focused row's Status text is already "Stopped". Choosing No in the
    ''' prompt also returns early, so the icon, tabs and cursor are left as they were.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If gvServices.GetFocusedRowCellValue("Status").ToString = "Stopped" Then
                Exit Sub
            End If
            ' Row handles 0, 1 and 2 select the file, OCR and SQL services. The SQL row is acted
            ' on only when blnSQLhandleByUS is set; otherwise no service changes, but the refresh
            ' steps below still run.
            Select Case gvServices.FocusedRowHandle
                Case 0 ' For File Service
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.FileServer, False)
                        ' The grid row is updated by hand instead of being re-read, using image 6
                        ' for the Start cell and image 12 for the Stopped cell.
                        gvServices.SetRowCellValue(0, "Status", "Stopped")
                        gvServices.SetRowCellValue(0, "Start", ImageService.Images(6))
                        gvServices.SetRowCellValue(0, "Stopped", ImageService.Images(12))
                    Else
                        Exit Sub
                    End If
                Case 1 'For OCR Service
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.OCRService, True)
                        gvServices.SetRowCellValue(1, "Status", "Stopped")
                        gvServices.SetRowCellValue(1, "Start", ImageService.Images(6))
                        gvServices.SetRowCellValue(1, "Stopped", ImageService.Images(12))
                    Else
                        Exit Sub
                    End If
                Case 2
                    If blnSQLhandleByUS Then
                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            WaitCursor()
                            Stop_Service(Service.SQL_Server, False)
                            gvServices.SetRowCellValue(2, "Status", "Stopped")
                            gvServices.SetRowCellValue(2, "Start", ImageService.Images(6))
                            gvServices.SetRowCellValue(2, "Stopped", ImageService.Images(12))
                        Else
                            Exit Sub
                        End If
                    End If
            End Select

            ' Picks the tab state after the stop. Connect mode 3 always gets showtab_change(0, 0).
            ' Rows 0 and 3 pass their own handle. For any other row, the call falls back to 0 when
            ' either the SQL or the file service check fails. For example, stopping row 1 while
            ' both checks pass gives showtab_change(0, 1).
            RefreshIcon()
            If strConnectMode = 3 Then
                showtab_change(0, 0)
            ElseIf gvServices.FocusedRowHandle = 0 Then
                showtab_change(0, gvServices.FocusedRowHandle)
            ElseIf gvServices.FocusedRowHandle = 3 Then
                showtab_change(0, gvServices.FocusedRowHandle)
            Else
                If chkServices("sqlservices") = False Or chkServices("fileserver") = False Then
                    showtab_change(0, 0)
                Else
                    showtab_change(0, gvServices.FocusedRowHandle)
                End If
            End If

            ServiceControll()
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each row is restarted as a stop followed by a start of the same service, after a Yes to the
    ''' SR1 prompt. Unlike the stop button, this does not check the current status or
    ''' blnSQLhandleByUS first.
    ''' </summary>
    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Select Case gvServices.FocusedRowHandle
                Case 0 ' For File Service
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.FileServer, False)
                        Start_Service(Service.FileServer, True)
                    Else
                        Exit Sub
                    End If
                Case 1 'For OCR Service
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.OCRService, False)
                        Start_Service(Service.OCRService, True)
                    Else
                        Exit Sub
                    End If
                Case 2 'For SQL
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.SQL_Server, False)
                        Start_Service(Service.SQL_Server, True)
                    Else
                        Exit Sub
                    End If
            End Select
            ' Replaces objDB with a new instance built from connectionString after the restart, so
            ' later database calls do not reuse the object created before the service went down.
            objDB = New DBOperation.clsSQLDBOperation(connectionString)
            RefreshIcon()
            DefaultCursorSB()
            ' Outside connect mode 3, the first argument here is 1, while the stop button always
            ' passes 0.
            If strConnectMode = 3 Then
                showtab_change(0, 0)
            Else
                showtab_change(1, 0)
            End If
            ServiceControll()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Server Form Events"

    ''' <summary>
    ''' Resets blnExit on every activation, so the next Closing event hides the form instead of
    ''' letting it close.
    ''' </summary>
    Private Sub frmServer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            blnExit = False
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The first close after activation is cancelled. The form is hidden, the tray icon is shown
    ''' with its logged-off text, memory is trimmed, and blnExit becomes True. A further Closing
    ''' while blnExit is still True lets the close go ahead, and hides and clears the tray icon.
    ''' </summary>
    Private Sub frmServiceGuard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Not blnExit Then
                Me.Visible = False
                If Not dvpNotifyIcon.Visible Then
                    dvpNotifyIcon.Visible = True
                    RefreshIcon()
                    dvpNotifyIcon.Text = "Melranex SB - Logged Off"
                End If
                e.Cancel = True
                optimizeMemory()
                blnExit = True
            Else
                dvpNotifyIcon.Visible = False
                dvpNotifyIcon.Icon = Nothing
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads each tab's content only when its page is selected, keyed on the page's Tag string.
    ''' Tags with no matching Case, or with an empty Case such as ABOUT and EMAILALERT, do nothing.
    ''' </summary>
    Private Sub tcServer_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcServer.SelectedPageChanged
        Try
            Select Case e.Page.Tag
                Case "SERVICE"
                    ServiceControll()
                Case "REPOSITORY"
                    Repository()
                Case "USER"
                    ' CheckService runs before the user, profile, client, other and group pages
                    ' load. If the file service is stopped it hides those tabs again.
                    CheckService()
                    Load_Users()
                Case "PROFILE"
                    CheckService()
                    FillProfile()
                    FillProperties()
                Case "CLIENT"
                    CheckService()
                    UserList()
                Case "LICENCE"
                    Keys_Display()
                    Licensekey("S")
                Case "OTHER"
                    ' OpenSubKey returns Nothing when the key is missing. The GetValue call would
                    ' then raise an exception, which the Catch below logs.
                    Using keyDVPro As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
                        ' When DonotPromptIdx is True, the checkbox reflects it and the index
                        ' button is disabled. Any other value re-enables the button and clears
                        ' blnFormLoad.
                        If keyDVPro.GetValue("DonotPromptIdx") = True Then
                            chkDocIndex.Checked = keyDVPro.GetValue("DonotPromptIdx")
                            btnIndex.Enabled = False
                        Else
                            blnFormLoad = False
                            btnIndex.Enabled = True
                        End If
                    End Using
                    CheckService()
                Case "WF"
                    GetServerWFdata()
                Case "OCR"
                    Display_OCR()
                Case "BR"
                    defaultSettingBackup()
                Case "RESTORE"
                    defaultSettingRestore()
                Case "ABOUT"
                Case "EMAILALERT"
                Case "AUDITTRAIL"
                    lblATNote.Text = Message("AT1")
                    filluser()
                Case "GROUPS"
                    CheckService()
                    Load_Groups()
                Case "AD"
                    Load_ADSettings()
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Watch Folder"

    Private Function createTableWF() As DataTable
    End Function

    Private Sub GetServerWFdata()
    End Sub

    Private Sub cmdDelWatchFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelWatchFolder.Click

    End Sub

    Private Sub cmdEditWatchFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditWatchFolder.Click

    End Sub

    Private Sub gvSWF_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvSWF.DoubleClick

    End Sub


#End Region

#Region "Get OCR License Key"

    ''' <summary>
    ''' Sets up the OCR licence controls from the decrypted OFLAG value: "ONE" shows remaining
    ''' pages, "TWO" shows zero pages, and "THREE" shows the stored key. Any other value, and a
    ''' "THREE" whose key decrypts to Nothing, rewrites Opcnt to an encrypted "100" and OFLAG to an
    ''' encrypted "TWO". The next call therefore takes the "TWO" path.
    ''' </summary>
    Public Sub OCRLicenseKey()
        Try
            Dim flag As String = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
            flag = Decrypt(flag, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
            Dim strOCRLicensekey As String
            Dim OCRCount As String
            Dim arrOCRLicenseKey(4) As String

            Select Case flag
                Case "ONE"
                    cmdOCRActivate.Visible = True
                    lblOCRLicenseKey.Visible = False
                    lblOCRPageRemaning.Visible = True
                    OCRCount = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Opcnt")
                    OCRCount = Decrypt(OCRCount, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    If OCRCount IsNot Nothing Then
                        ' Remaining pages are 100 minus the decrypted count. For example, a
                        ' decrypted "37" displays 63. Val reads a non-numeric count as 0, which
                        ' displays 100.
                        Me.lblOCRKey_Page.Text = (100 - Val(OCRCount)).ToString()
                    End If
                Case "TWO"
                    cmdOCRActivate.Visible = True
                    lblOCRLicenseKey.Visible = False
                    lblOCRPageRemaning.Visible = True
                    Me.lblOCRKey_Page.Text = "0"

                Case "THREE"
                    cmdOCRActivate.Visible = False
                    lblOCRLicenseKey.Visible = True
                    lblOCRPageRemaning.Visible = False
                    strOCRLicensekey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey")
                    ' Unlike the flag and count, the key is decrypted with CpuId as the second
                    ' argument.
                    strOCRLicensekey = Decrypt(strOCRLicensekey, CpuId, "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    If strOCRLicensekey IsNot Nothing Then
                        Dim ctr As Int16 = 0
                        ' arrOCRLicenseKey has five slots, so this relies on the key having at
                        ' most 25 characters. A 25-character key fills every slot, and String.Join
                        ' gives "AAAAA - BBBBB - CCCCC - DDDDD - EEEEE".
                        For i As Int16 = 1 To strOCRLicensekey.Trim.Length Step 5 ' To print a string 5 digit at a time
                            arrOCRLicenseKey(ctr) = Mid(strOCRLicensekey, i, 5)
                            ctr = ctr + 1
                        Next
                        Me.lblOCRKey_Page.Text = String.Join(" - ", arrOCRLicenseKey)
                    Else
                        cmdOCRActivate.Visible = True
                        lblOCRLicenseKey.Visible = False
                        lblOCRPageRemaning.Visible = True
                        Me.lblOCRKey_Page.Text = "0"
                        OCRCount = Encrypt("100", "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                        ' Opening the subkeys with True requests write access. If writing is
                        ' refused or a key is missing, the exception goes to the Catch below.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", OCRCount)
                        Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", Encrypt("TWO", "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192))

                    End If
                Case Else
                    cmdOCRActivate.Visible = True
                    lblOCRLicenseKey.Visible = False
                    lblOCRPageRemaning.Visible = True
                    Me.lblOCRKey_Page.Text = "0"
                    OCRCount = Encrypt("100", "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", OCRCount)
                    Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", Encrypt("TWO", "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192))

            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Fill gvLicense"

    ''' <summary>
    ''' Builds the two string columns, "Product Type" and "Activation Key", that Keys_Display fills
    ''' and whose widths it sets by name. Returns Nothing if construction fails.
    ''' </summary>
    Function licenseTable() As DataTable
        Try
            Dim licence As New DataTable
            Dim cols(2) As DataColumn
            cols(0) = New DataColumn("Product Type", Type.GetType("System.String"))
            cols(1) = New DataColumn("Activation Key", Type.GetType("System.String"))
            licence.Columns.AddRange(cols)
            Return licence
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills gcLicense with up to two rows: the professional key from DVPKEY and, when OFLAG
    ''' decrypts to "THREE", the OCR key. When both rows are present, the activate button and
    ''' purchase link are hidden.
    ''' </summary>
    Sub Keys_Display()
        Try
            Dim dRow As DataRow
            Dim ctr As Int16 = 0
            Dim arrLicense(4) As String
            Dim strOCRLicensekey As String
            Dim strLicenseKey As String
            Dim dt As DataTable = licenseTable()
            strOCRLicensekey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
            ' An absent or empty DVPKEY skips the professional row entirely, so the table may end
            ' up empty.
            If (strOCRLicensekey IsNot Nothing) And (strOCRLicensekey <> "") Then

                strLicenseKey = Decrypt(strOCRLicensekey, CpuId, "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                dRow = dt.NewRow
                dRow("Product Type") = "Melranex Professional"
                ctr = 0
                For i As Int16 = 1 To strLicenseKey.Trim.Length Step 5 ' To print a string 5 digit at a time
                    arrLicense(ctr) = Mid(strLicenseKey, i, 5)
                    ctr = ctr + 1
                Next
                dRow("Activation Key") = String.Join(" - ", arrLicense)
                Dim userLimit As Int16
                ' Builds a four-digit number from single characters of the key groups. Thousands
                ' come from group 4 character 4, hundreds from group 3 character 4, tens from
                ' group 1 character 5, and ones from group 0 character 4. Each character's code is
                ' lowered by 20 before Val reads it. If those shifted characters are "1", "2", "3"
                ' and "4", the result is 1234.
                userLimit = Val(Chr(Asc(Mid(arrLicense(4), 4, 1)) - 20))
                userLimit = userLimit * 1000 + (100 * Val(Chr(Asc(Mid(arrLicense(3), 4, 1)) - 20))) + (10 * (Val(Chr(Asc(Mid(arrLicense(1), 5, 1)) - 20)))) + Val(Chr(Asc(Mid(arrLicense(0), 4, 1)) - 20))
                dt.Rows.Add(dRow)
                ' Tag 2 marks a registered professional key; Licensekey sets the same value under
                ' the same DVPKEY condition.
                cmdActivate.Tag = 2
            End If

            Dim flag As String = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
            flag = Decrypt(flag, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)

            Dim strOCRLicensekey1 As String
            ' Only "THREE" adds a row. The "ONE" and "TWO" flags leave the table with the
            ' professional row alone.
            Select Case flag
                Case "ONE"

                Case "TWO"
                Case "THREE"
                    strOCRLicensekey1 = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey")
                    If (strOCRLicensekey1 IsNot Nothing) And (strOCRLicensekey1 <> "") Then
                        'Fetching OCR License key
                        dRow = dt.NewRow
                        strLicenseKey = Decrypt(strOCRLicensekey1, CpuId, "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                        dRow("Product Type") = "OCR Add-on"
                        ' arrLicense is reused from the professional key. ctr restarts at 0, so
                        ' the OCR key's groups overwrite slots from the first one.
                        ctr = 0
                        For i As Int16 = 1 To strLicenseKey.Trim.Length Step 5 ' To print a string 5 digit at a time
                            arrLicense(ctr) = Mid(strLicenseKey, i, 5)
                            ctr = ctr + 1
                        Next
                        dRow("Activation Key") = String.Join(" - ", arrLicense)
                        dt.Rows.Add(dRow)
                    End If
            End Select
            gcLicense.DataSource = dt

            ' Two rows means both products are already keyed, so the purchase and activation
            ' controls are no longer offered.
            If Me.gvLicense.RowCount = 2 Then
                cmdActivate.Visible = False
                hplnkPurchase.Visible = False
            End If
            gvLicense.Columns("Product Type").Width = 50
            gvLicense.Columns("Activation Key").Width = 115

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "Display License Key in About"

    ''' <summary>
    ''' For a trial, shows a fixed user count of 3 and leftDays, and disables OCR activation.
    ''' Otherwise it enables OCR activation and, when strOption is "S", shows the decrypted
    ''' registration text and the professional key in five groups.
    ''' </summary>
    Public Sub Licensekey(Optional ByVal strOption As String = "S")
        Try
            Dim strProfessionalLicensekey As String
            Dim strLicenseKey As String
            Dim arrLicense(4) As String
            strLicenseKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPREG")
            ' Decrypt is skipped for an empty DVPREG value, and the label then shows that empty
            ' text.
            If strLicenseKey <> "" Then
                strLicenseKey = Decrypt(strLicenseKey, "1m22vvv5", "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
            End If

            If blnTrail Then
                lblLicense.Text = "Melranex Professional Trial"
                lblUser.Text = 3
                lblDays.Text = leftDays
                cmdOCRActivate.Enabled = False
            Else
                cmdOCRActivate.Enabled = True
                If strOption = "S" Then
                    lblDaysRemaing.Visible = False
                    lblDays.Visible = False
                    lblLicense.Text = strLicenseKey
                    strProfessionalLicensekey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                    strLicenseKey = Decrypt(strProfessionalLicensekey, CpuId, "s@1tValue", "MD5", 9, "@1B2c3D4e5F6g7H8", 192)
                    ' Substring needs the decrypted key to have at least 25 characters. A shorter
                    ' one throws ArgumentOutOfRangeException, which the Catch logs before lblkey
                    ' is set.
                    arrLicense(0) = strLicenseKey.Substring(0, 5)
                    arrLicense(1) = strLicenseKey.Substring(5, 5)
                    arrLicense(2) = strLicenseKey.Substring(10, 5)
                    arrLicense(3) = strLicenseKey.Substring(15, 5)
                    arrLicense(4) = strLicenseKey.Substring(20, 5)
                    lblkey.Text = String.Join(" - ", arrLicense)
                End If

                ' Reads DVPKEY again, outside the "S" branch, so cmdActivate.Tag is set for every
                ' non-trial call whatever strOption is.
                strProfessionalLicensekey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                If strProfessionalLicensekey IsNot Nothing Then
                    If strProfessionalLicensekey <> "" Then
                        cmdActivate.Tag = 2
                    End If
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

#Region "Check for service"
    ''' <summary>
    ''' Checks one named Windows service. If it is stopped or stopping, all tabs after the first are
    ''' hidden and the icon is refreshed; running or starting states change nothing here.
    ''' </summary>
    Public Sub CheckService()
        docsFileServer = New ServiceProcess.ServiceController("DranoLiaileServer")
        Try
            ' Refresh reloads the status before it is read. When the service is not installed,
            ' reading Status throws InvalidOperationException, which is logged and leaves the tabs
            ' as they are.
            docsFileServer.Refresh()
            If docsFileServer.Status = ServiceProcess.ServiceControllerStatus.Stopped OrElse docsFileServer.Status = ServiceProcess.ServiceControllerStatus.StopPending Then
                ShowTab(False)
                RefreshIcon()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
