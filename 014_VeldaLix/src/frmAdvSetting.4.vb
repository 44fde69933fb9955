' Code-behind for the server's Advanced Settings form. On Load it sets the title and About text
' and may copy a decrypted registry value into the setting table as the company name. It then
' hides some settings-tree nodes and fills the theme picker with a drawn thumbnail for each
' installed DevExpress skin. WndProc and a SystemEvents handler both record that Windows is ending
' the session. The OCR section reports licence status from encrypted registry values, switches the
' OCR Windows service's start mode through WMI, starts and stops it with a ServiceController, and
' saves the OCR option controls to the application's registry key.
Imports System.Net.Sockets
Imports System.Drawing.Drawing2D
Imports System.Drawing.Bitmap
Imports System.IO
Imports System.Security.Cryptography
Imports DevExpress
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports System.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports OpenVault
Imports GalbeRio.ModMain

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm
    Friend WithEvents dvpNotifyIcon As New NotifyIcon
    ''' <summary>
    ''' Set to True as the first step of Load.
    ''' </summary>
    Dim blnFormLoad As Boolean
    ''' <summary>
    ''' Set to True when Windows begins ending the session, from either WndProc or the SessionEnding
    ''' handler.
    ''' </summary>
    Dim blnExit As Boolean

    Private Sub frmAdvSetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing this window ends the whole application, not just this form. Application.Exit
            ' raises this event again (reason ApplicationExitCall), where it must not exit anew.
            If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
        Catch ex As Exception
            ' Every Catch in this form logs the full exception text through WriteLogServer and
            ' shows it in a message box only when show_error is True.
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            blnFormLoad = True
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleLongServer & " - Advanced Settings"
            ' SessionEnding is a static event, so this handler is added again on each Load of a
            ' new form instance.
            AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SessionEnd
            ProfTreeVisiblity()       'Make TreeList Visible or Invisible based on profile
            ' The tab is chosen first, and then the page index is set back to 0 and the second
            ' root node of the tree is expanded.
            If strConnectMode = 3 Then 'if Repository Creation connect mode
                showtab_change(False, 3)
                selectTab("REPOSITORY")
                Me.tcServer.SelectedTabPageIndex = 0
                trvleft.Nodes(1).ExpandAll()
            End If
            ' OpenSubKey returns Nothing when the key is missing, so the GetValue call throws and
            ' the Catch skips the rest of Load, including the skin table and service setup.
            Dim version As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Version")
            lblAbout.Text = "<B> ZenvaVan – Server v" + version + " </B> " + vbCrLf + vbCrLf + "<I> Northwind Systems. All rights reserved. </I> " + vbCrLf + vbCrLf + "Warning: This computer program is protected by copyright laws and international treaties. Unauthorized reproduction or distribution of this program, or any portion of it, is strictly prohibited. " + vbCrLf + vbCrLf + "DOCSVAULT™ and the DOCSVAULT™ logo are trademarks of Northwind Systems LLC and may be registered in certain jurisdictions. All other names and marks are property of their respective owners."
            ' If the DVPREG value is absent, strName is Nothing. VB compares Nothing as equal to
            ' "", so decValue becomes "" and no update runs.
            Dim strName As String = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPREG")
            Dim decValue As String
            blnDecrypt = False
            If strName <> "" Then decValue = Decrypt(strName, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192) Else decValue = ""
            ' The update runs only when blnDecrypt is still False after the Decrypt call and the
            ' result is non-empty. Single quotes are doubled for SQL, e.g. Smith's becomes
            ' Smith''s. The statement has no WHERE, so every row of setting gets the name.
            If blnDecrypt = False And decValue <> "" Then
                objDB.cmdExecuteNonQuery("update setting set companyname='" + decValue.Replace("'", "''") + "'", Nothing, Nothing, Nothing, Nothing)
            End If
            Me.lblServer.Text = System.Environment.MachineName
            ' This runs after the machine name is set, so peInfo sits just right of the label at
            ' its current width and 3 pixels higher.
            Me.peInfo.Location = New Point(Me.lblServer.Location.X + Me.lblServer.Width, Me.lblServer.Location.Y - 3)
            dtPathLong.Columns.Add("FileFolder")
            dtPathLong.Columns.Add("FileFolderPath")
            ServiceControll()
            ' The skin table's columns must exist before InitSkins adds rows, because the rows are
            ' filled by column name.
            Dim dtSkinName As DataColumn = New DataColumn("SkinName", Type.GetType("System.String"))
            Dim dtSkinImage As DataColumn = New DataColumn("SkinImg", Type.GetType("System.Object"))
            dtskin.Columns.AddRange(New DataColumn() {dtSkinName, dtSkinImage})
            InitSkins()
            RefreshIcon()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub ProfTreeVisiblity()
        Try
            ' Nodes are hidden by position, so reordering root nodes in the designer changes which
            ' pages are hidden. Indexes up to 11 require at least twelve root nodes.
            trvleft.Nodes(2).Visible = False 'stor desc
            trvleft.Nodes(3).Visible = False 'backup
            trvleft.Nodes(4).Visible = False 'Alerts
            trvleft.Nodes(8).Visible = False 'auto import
            trvleft.Nodes(11).Visible = False 'autoupdate
            trvleft.Nodes(5).Visible = False 'AD Integration
            trvleft.Nodes(7).Visible = False 'SMTP
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub InitSkins()
        Try
            ' One off-screen button is reused. Its skin is switched for each entry, and
            ' GetSkinImage paints it with whatever style it has at that moment.
            Dim simpleButton As New SimpleButton()
            Dim pictureEdit As New RepositoryItemPictureEdit()
            Dim drowSkin As DataRow
            For Each skin As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
                simpleButton.LookAndFeel.SetSkinStyle(skin.SkinName)

                drowSkin = dtskin.NewRow
                drowSkin("SkinName") = skin.SkinName
                ' The thumbnail is 32 by 17 pixels with a 2 pixel indent, so the button face fills
                ' a 28 by 13 area starting at (2,2).
                drowSkin("SkinImg") = GetSkinImage(simpleButton, 32, 17, 2)
                dtskin.Rows.Add(drowSkin)
            Next

            ' Binding happens after all rows are added. The grid's SkinImg and SkinName columns
            ' come from the data table, which the lookups by name below depend on.
            Me.gdThemes.DataSource = dtskin
            Me.gvThemes.Columns("SkinImg").ColumnEdit = pictureEdit
            Me.gvThemes.Columns("SkinImg").VisibleIndex = 0
            Me.gvThemes.Columns("SkinName").VisibleIndex = 1
            Me.gvThemes.Columns("SkinImg").Width = 32
            Me.gvThemes.Columns("SkinImg").AppearanceCell.BackColor = Color.Gainsboro
            Me.gvThemes.Columns("SkinName").Width = 100
            ' The pop-up shows the current skin name as its value.
            Me.popUpConThemes.EditValue = strSkinName
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The group panel background and border are drawn over the full bounds first, and then the
    ''' button is drawn inside the shrunken bounds, so a frame of panel colour shows around it. If
    ''' an exception occurs, the function returns Nothing after logging.
    ''' </summary>
    Private Function GetSkinImage(ByVal button As SimpleButton, ByVal width As Integer, ByVal height As Integer, ByVal indent As Integer) As Bitmap
        Try
            Dim image As New Bitmap(width, height)
            Using gr As Graphics = Graphics.FromImage(image)
                Dim e As New DevExpress.Utils.Drawing.StyleObjectInfoArgs(New DevExpress.Utils.Drawing.GraphicsCache(gr))
                e.Bounds = New Rectangle(0, 0, width, height)
                button.LookAndFeel.Painter.GroupPanel.DrawObject(e)
                button.LookAndFeel.Painter.Border.DrawObject(e)
                e.Bounds = New Rectangle(indent, indent, width - indent * 2, height - indent * 2)
                button.LookAndFeel.Painter.Button.DrawObject(e)
            End Using
            Return image
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    Public Sub AssignButtonImage()
        Try
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before MyBase.WndProc, so the base form still handles the query-end-session
    ''' message normally. Exceptions here are only shown, not logged.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_QUERYENDSESSION
                    blnExit = True
            End Select
        Catch ex As Exception
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' SessionEnding handler added in Load. It has the same effect as the WM_QUERYENDSESSION case
    ''' in WndProc.
    ''' </summary>
    Public Sub SessionEnd(ByVal sender As Object, ByVal e As SessionEndingEventArgs)
        Try
            blnExit = True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "User Master"
    Private Sub Load_Users()
    End Sub
    Private Sub cmdAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUser.Click
    End Sub
    Private Sub cmdEditUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditUser.Click
    End Sub
    Private Sub cmdDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteUser.Click
    End Sub
    Private Sub gdUser_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdUsers.DoubleClick
    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddADUsers.Click
    End Sub
    Private Sub tcUsers_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcUsers.SelectedPageChanged
    End Sub
#End Region

#Region "Group Master"
    Private Sub Load_Groups()
    End Sub
    Private Sub cmdAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddGroup.Click
    End Sub
    Private Sub cmdEditGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditGroup.Click
    End Sub
    Private Sub cmdDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteGroup.Click
    End Sub
    Private Sub gdGroup_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdGroup.DoubleClick
    End Sub
#End Region

#Region "Active Directory Settings"
    Private Sub Load_ADSettings()
    End Sub
    Private Sub chkEnableAD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableAD.CheckedChanged
    End Sub
    Private Sub ADSettingGroupEnable(ByVal blnValue As Boolean)
    End Sub
    Private Sub cmdEditADSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditADSetting.Click
    End Sub
#End Region

#Region "Email Alerts"
    Private Sub LoadEmailAlertSettings()
    End Sub
    Private Function ValidSMTPSettings() As Boolean
    End Function
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
    End Sub
    Private Sub btnSaveSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSMTP.Click
    End Sub
    Private Sub lnkBroadcastEmail_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs)
    End Sub
    Private Sub chkEnableEmailAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableEmailAlerts.CheckedChanged
    End Sub
    Private Sub chkAlertSchdBkp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlertSchdBkp.CheckedChanged
    End Sub
    Private Function UpdateAlertFlag(ByVal tagnm As String, ByVal tagval As String, ByVal tagparam As Object) As Boolean
    End Function
    Private Sub btnApplyEmailAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyEmailAlert.Click
    End Sub
#End Region

#Region "OCR Settings"
    Private Function FillProfile()
    End Function
    Private Function FillProperties()
    End Function
    ''' <summary>
    ''' OFLAG is decrypted and mapped: ONE gives Trial, TWO gives Trial Expired, any unknown value
    ''' gives Trial. THREE gives Activated only if the separately stored OCRKey decrypts with the
    ''' CPU id. If the SYSDK key is missing, the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function OCR_Status() As String
        Try
            ' CpuId is stored before the Select because it serves as the passphrase for the OCRKey
            ' decryption below.
            CpuId = GetCpuid()
            Dim key2, key3 As String

            key2 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
            key2 = Decrypt(key2, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
            Select Case key2
                Case ("ONE")
                    Return "Trial"
                Case ("TWO")
                    Return "Trial Expired"
                Case ("THREE")
                    key3 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey")
                    key3 = Decrypt(key3, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
                    ' The decrypted OCRKey content is not compared; any result other than Nothing
                    ' counts as Activated.
                    If key3 IsNot Nothing Then Return "Activated" Else Return "Trial Expired"
                Case Else
                    Return "Trial"
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Get loads the service's current properties from WMI. Only a Disabled service is switched to
    ''' Automatic; a Manual one keeps its mode. The service is then started either way. Errors here
    ''' are logged but never shown.
    ''' </summary>
    Public Sub Enable_OCRService()
        Try
            Dim objWMIServMan As ManagementObject
            objWMIServMan = New ManagementObject("Win32_Service.Name='MelranexOCRPro'")
            objWMIServMan.Get()
            ' WMI reports the automatic start mode as "Auto", while ChangeStartMode takes
            ' "Automatic" as its argument.
            If objWMIServMan("StartMode").ToString = "Disabled" Then
                Dim objWMIParams As Management.ManagementBaseObject
                objWMIParams = objWMIServMan.GetMethodParameters("ChangeStartMode")
                objWMIParams("StartMode") = "Automatic"
                Dim objWMIOutParams As Management.ManagementBaseObject
                objWMIOutParams = objWMIServMan.InvokeMethod("ChangeStartMode", objWMIParams, Nothing)
            End If
            objWMIServMan.Dispose()
            Start_OCRService()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The service is stopped before its start mode changes. Only an "Auto" service is set to
    ''' Disabled, so a Manual one stays Manual.
    ''' </summary>
    Public Sub Disable_OCRService()
        Try
            Stop_OCRService()
            Dim objWMIServMan As ManagementObject
            objWMIServMan = New ManagementObject("Win32_Service.Name='MelranexOCRPro'")
            objWMIServMan.Get()
            If objWMIServMan("StartMode").ToString = "Auto" Then
                Dim objWMIParams As Management.ManagementBaseObject
                objWMIParams = objWMIServMan.GetMethodParameters("ChangeStartMode")
                objWMIParams("StartMode") = "Disabled"
                Dim objWMIOutParams As Management.ManagementBaseObject
                objWMIOutParams = objWMIServMan.InvokeMethod("ChangeStartMode", objWMIParams, Nothing)
            End If
            objWMIServMan.Dispose()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub
    Public Sub Start_OCRService()
        Try
            ' Refresh is needed because ServiceController caches Status from its last query.
            docsOCR.Refresh()
            ' Only a Stopped service is started; a service in a pending state is left as it is.
            If docsOCR.Status = ServiceControllerStatus.Stopped Then
                docsOCR.Start()
                ' The wait ends after a minute: a service that does not reach Running in that
                ' time (one that failed and went back to Stopped) ends in the Catch below.
                docsOCR.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub Stop_OCRService()
        Try
            docsOCR.Refresh()
            ' Only a Running service is stopped. The wait below ends after a minute.
            If docsOCR.Status = ServiceControllerStatus.Running Then
                docsOCR.Stop()
                docsOCR.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The registry value is written before the service call, and Enable_OCRService and
    ''' Disable_OCRService catch their own errors. A failed service change therefore still leaves
    ''' the new setting stored and the panel toggled. Writing under LocalMachine needs write access,
    ''' and a failure here lands in the Catch.
    ''' </summary>
    Private Sub rgOCRService_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgOCRService.SelectedIndexChanged
        Try
            If rgOCRService.SelectedIndex = 0 Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "True")
                Enable_OCRService()
                pnlP21.Enabled = True
                lblP22.Enabled = True
            ElseIf rgOCRService.SelectedIndex = 1 Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "False")
                Disable_OCRService()
                pnlP21.Enabled = False
                lblP22.Enabled = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' SetValue stores a Boolean as a string through ToString, so OCRPDFImports holds "True" or
    ''' "False", the same form as OCRService. Checked is a Boolean, so the two branches cover every
    ''' state.
    ''' </summary>
    Private Sub ceOCRPDF_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ceOCRPDF.CheckStateChanged
        Try
            If ceOCRPDF.Checked = True Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRPDFImports", True)
            ElseIf ceOCRPDF.Checked = False Then
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRPDFImports", False)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each selected index is stored as index plus one, as a string, e.g. index 2 writes "3". With
    ''' no selection (index -1), nothing is written.
    ''' </summary>
    Private Sub rgOCRProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgOCRProcess.SelectedIndexChanged
        Try
            Select Case rgOCRProcess.SelectedIndex
                Case 0
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRRunMode", "1")
                Case 1
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRRunMode", "2")
                Case 2
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRRunMode", "3")
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
