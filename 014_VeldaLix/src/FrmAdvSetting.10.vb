' Creates full SQL Server backups of the application database together with a copy of the document
' folder, and manages the Windows scheduled tasks that run full and incremental backups later.
' manual_fullbackup builds a time-stamped folder under the chosen location, writes a .bak file
' through SMO, copies the documents and records the folder in the registry under
' Full_backuplocation. defaultSettingRestore reads that value back, or scheduleBackupLocation when
' backupflag is "sch", and hands it to devfullddl. devfullddl fills the restore drop-down from
' either the path itself or its matching subfolders. The schedule buttons and cancel buttons
' switch the same labels and buttons between a scheduled and an unscheduled layout.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports DevExpress.XtraBars
Imports System.IO
Imports GdPicture
Imports DevExpress.XtraEditors.DXErrorProvider
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.ServiceProcess
Imports System.Data.Sql
Imports DevExpress.XtraEditors
Imports TaskScheduler
Imports System.Security.Permissions
Imports System.Data.OleDb
Imports DevExpress.Skins

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set only by devfullddl when the given path already contains mainFolderName; reset to Nothing
    ''' at the start of every devfullddl call and left Nothing when subfolders are listed instead.
    ''' </summary>
    Dim finalfullrestorepath As String
    ''' <summary>
    ''' Filled only on the branch of devfullddl where the path does not contain mainFolderName; each
    ''' entry is a full directory path.
    ''' </summary>
    Dim dinames() As String ' hold the directory name in the full restore path
    Dim backup_foldername As String
    ''' <summary>
    ''' Holds the folder last picked in the browse dialog; it is not updated when the location comes
    ''' from the registry.
    ''' </summary>
    Dim restore_pathlocation As String
    ''' <summary>
    ''' Replaced with a new SMO Server on every manual_fullbackup run, bound to that run's
    ''' ServerConnection, which Finally disconnects.
    ''' </summary>
    Dim srv As Server
    Dim showpicture As displaypicture
    ''' <summary>
    ''' Invoked through Control.Invoke so that visibility runs on the form's UI thread while
    ''' manual_fullbackup works elsewhere.
    ''' </summary>
    Delegate Sub displaypicture(ByVal type As String, ByVal blnStartStop As Boolean)

    ''' <summary>
    ''' Runs a full database backup and document copy into a new folder, with the progress indicator
    ''' shown around the work. Each early exit and each failure path hides the indicator before
    ''' returning, so any new exit must do the same.
    ''' </summary>
    Private Sub manual_fullbackup()
        Dim bdi As BackupDeviceItem
        Dim srb As String
        Dim driveType As String
        Dim locpath, Path As String
        Dim dbCurrentRecoveryModel As Integer
        Dim con1 As SqlConnection = Nothing
        Dim objDVProServerMethod As ServerConnection = Nothing

        SetThreadSkin()
        ' Without this flag no SQL work or folder creation happens; the user only sees message
        ' BR45.
        If Not blnSQLhandleByUS Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR45"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            showpicture = New displaypicture(AddressOf visibility)
            Invoke(showpicture, "backup", True) 'visibility the progress bar

            Path = txtBackupLoc.Text.Trim
            ' A UNC path and a drive of type "4" both go through the same check. If the SQL
            ' service logs on as LocalSystem, the backup is refused with BR53 before any folder is
            ' made.
            If Path.StartsWith("\\") Then 'Checking for Network path
                If getServiceLogon("MSSQL$ZENVAVAN") = "LocalSystem" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR53"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Invoke(showpicture, "backup", False) 'remove the progress bar
                    Exit Sub
                Else
                    If Path.EndsWith("\") Then
                        ' The folder name is the typed location, then mainFolderName, then the
                        ' time formatted as day, short month, year, hour and minute. The separator
                        ' between hour and minute is a dot because a colon is not allowed in a
                        ' Windows folder name. The backslash is added only when the location lacks
                        ' a trailing one.
                        locpath = txtBackupLoc.Text + mainFolderName & (Format(Now, "dd-MMM-yyyy HH.mm"))
                    Else
                        locpath = txtBackupLoc.Text + "\" + mainFolderName & (Format(Now, "dd-MMM-yyyy HH.mm"))
                    End If

                End If

            Else
                ' Only the first two characters are passed, for example "D:" from "D:\Backups", so
                ' this branch expects a drive-letter path.
                driveType = GetDriveType(Path.Substring(0, 2))

                If driveType = "4" Then

                    If getServiceLogon("MSSQL$ZENVAVAN") = "LocalSystem" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR53"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Invoke(showpicture, "backup", False) 'remove the progress bar
                        Exit Sub
                    End If
                    ' The resolved value only decides whether to stop with SE24 when it is empty;
                    ' locpath is rebuilt below from the typed text in either case.
                    locpath = UNCPath(Mid(Path, 1, 2))
                    If locpath = "" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("SE24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Invoke(showpicture, "backup", False) 'remove the progress bar
                        Exit Sub
                    End If
                End If
                If Path.EndsWith("\") Then
                    locpath = txtBackupLoc.Text + mainFolderName & (Format(Now, "dd-MMM-yyyy HH.mm"))
                Else
                    locpath = txtBackupLoc.Text + "\" + mainFolderName & (Format(Now, "dd-MMM-yyyy HH.mm"))
                End If
            End If

            ' CreateDirectory also creates every missing parent, so the time-stamped folder and
            ' its full-backup subfolder come into being here. The documents and database
            ' subfolders are made side by side.
            Directory.CreateDirectory(locpath + "\" + fullFoldername + "\" + documentFolderName) ' create directory in the selected path
            Directory.CreateDirectory(locpath & "\" & fullFoldername & "\" & databaseFolderName) ' create directory in the selected path

            Dim backup_docline As String = locpath & "\" & fullFoldername & "\" & documentFolderName ' store the path in new string
            ' The .bak file takes the same time format as its folder, but Now is read again. A
            ' minute boundary between the two calls can therefore give the file and folder
            ' different stamps.
            srb = locpath & "\" & fullFoldername & "\" & databaseFolderName & "\" & Format(Now, "dd-MMM-yyyy HH.mm") & ".bak"

            ' con1 is never opened; it only supplies the connection string. Integrated Security
            ' uses the Windows identity of the running process, and Connect Timeout=0 waits
            ' without limit.
            con1 = New SqlConnection("Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True;Connect Timeout=0")
            objDVProServerMethod = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(con1.ConnectionString))
            srv = New Server(objDVProServerMethod)

            Dim db As Database
            db = srv.Databases(dbName)

            dbCurrentRecoveryModel = db.DatabaseOptions.RecoveryModel


            ' Incremental = False makes this a full database backup written to the single file
            ' device srb.
            bk.Action = BackupActionType.Database
            bk.Database = dbName
            bdi = New BackupDeviceItem(srb, DeviceType.File)
            bk.Devices.Add(bdi)
            bk.Incremental = False

            ' The device item is detached right after the backup. Finally detaches it again for
            ' the case where SqlBackup throws first.
            bk.SqlBackup(srv)
            bk.Devices.Remove(bdi)

            ' A True result from copyDirectory takes the same path as a failure. The whole new
            ' folder, including the .bak just written, is deleted and BR41 is shown.
            If copyDirectory(strDocsLocation & "\" & documentFolderName, backup_docline) Then
                If Directory.Exists(locpath) Then Directory.Delete(locpath, True)
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR41"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Invoke(showpicture, "backup", False) 'remove the progress bar
                Exit Sub
            Else

                ' Full_backuplocation and backupflag "manual" are what defaultSettingRestore later
                ' reads to prefill the restore location.
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Full_backuplocation", locpath)

                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "manual")

                Invoke(showpicture, "backup", False) 'remove the progress bar
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR46"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            ' Removes the partly built backup folder. A failure here is only logged, so the main
            ' error message below is still shown.
            Try
                If Directory.Exists(locpath) Then
                    My.Computer.FileSystem.DeleteDirectory(locpath, FileIO.DeleteDirectoryOption.DeleteAllContents) 'CSETUP-1176
                End If

            Catch IOEx As Exception
                WriteLogServer(IOEx.ToString)
                If show_error Then MessageBox.Show(IOEx.ToString)
            End Try

            ' This is matched by exception type, so it does not depend on the framework's
            ' language.
            If TypeOf ex Is PathTooLongException Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR39"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The document folder path is appended because it is the deepest path built and
                ' most likely the one over the length limit.
                WriteLogServer(ex.ToString + locpath & "\" & fullFoldername & "\" & documentFolderName)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR41"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

            Invoke(showpicture, "backup", False) 'remove the progress bar
        Finally
            ' Runs on every exit, including the early Exit Sub paths, which leave bdi and the
            ' connections Nothing.
            If bdi IsNot Nothing Then bk.Devices.Remove(bdi)
            If con1 IsNot Nothing Then con1.Dispose()
            If objDVProServerMethod IsNot Nothing Then objDVProServerMethod.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Creates or edits the scheduled task that runs dvScheduleBackup.exe for full backups. After a
    ''' saved schedule, the Full-backup button is swapped for a label showing the trigger and a
    ''' cancel button.
    ''' </summary>
    Private Sub SimpleButton11_Click(sender As Object, e As EventArgs) Handles btnFullbackup.Click
        Dim scheduleTasks As New ScheduledTasks
        Dim task As TaskScheduler.Task
        Dim triggerNumber As Short
        Dim frmuserinfo As frmUserInformation


        Try

            If checkScheduleData() = False Then Exit Sub

            scheduleTasks = New ScheduledTasks
            ' A Nothing result means no task of that name exists yet. The user is then asked for
            ' Windows credentials, which the task runs under.
            task = scheduleTasks.OpenTask("ZenvaVan Full Backup")

            If task Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR17"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmuserinfo = New frmUserInformation
                If frmuserinfo.ShowDialog() = DialogResult.OK Then

                    task = scheduleTasks.CreateTask("ZenvaVan Full Backup")

                    task.ApplicationName = Application.StartupPath & "\dvScheduleBackup.exe"
                    task.WorkingDirectory = Application.StartupPath
                    ' "\F" selects a full backup in dvScheduleBackup.exe; the incremental handler
                    ' passes "\I".
                    task.Parameters = "\F"

                    task.SetAccountInformation(frmuserinfo.txtUserName.Text, frmuserinfo.txtPassword.Text)
                    ' The schedule page is shown to the user. Only a True result saves the task
                    ' and switches the layout; otherwise the new task is never saved.
                    If task.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        task.Save()

                        lblMainBackup.Enabled = True
                        lblMainBackup.Visible = True
                        btnCancelMain.Visible = True
                        lblMainBackup.Text = task.Triggers(0).ToString
                        btnFullbackup.Visible = False
                        lblMainBackup.Left = 84
                        lblMainBackup.ToolTip = task.Triggers(0).ToString
                    End If

                Else
                    Exit Sub
                End If
            Else

                If task.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    task.Save()
                    ' Every pass writes the same controls. The label text ends with the last
                    ' trigger's text, while the tooltip always shows trigger 0.
                    For triggerNumber = 0 To task.Triggers.Count - 1
                        lblMainBackup.Text = task.Triggers(triggerNumber).ToString
                        lblMainBackup.Enabled = True
                        btnCancelMain.Visible = True
                        lblFullbackup.Enabled = False
                        btnFullbackup.Visible = False
                        lblMainBackup.ToolTip = task.Triggers(0).ToString
                        lblMainBackup.Left = 84
                    Next
                End If

            End If

            ' Also reached when the user cancels the credential or schedule dialog without an
            ' exception.
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "manual")

        Catch ex As Exception
            ' Any failure deletes the task and restores the unscheduled layout, including Left =
            ' 255. Errors during this rollback are ignored, so BR47 is always shown.
            Try

                scheduleTasks = New ScheduledTasks
                scheduleTasks.DeleteTask("ZenvaVan Full Backup")
                lblMainBackup.Visible = False
                btnCancelMain.Visible = False
                lblFullbackup.Enabled = True
                btnFullbackup.Visible = True
                lblMainBackup.Left = 255
                lblMainBackup.Text = "Main"
                lblMainBackup.ToolTip = ""

            Catch ex3 As Exception

            End Try
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR47"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the full-backup handler for the incremental task. It does not write backupflag on
    ''' success, and it only shows trigger 0 in both label text and tooltip.
    ''' </summary>
    Private Sub brnIncBackup_Click(sender As Object, e As EventArgs) Handles brnIncBackup.Click
        Dim scheduleTasks As New ScheduledTasks
        Dim task As TaskScheduler.Task
        Dim triggerNumber As Short
        Dim frmuserinfo As frmUserInformation
        Try
            If checkScheduleData() = False Then Exit Sub
            scheduleTasks = New ScheduledTasks
            task = scheduleTasks.OpenTask("ZenvaVan Incremental Backup")

            If task Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR17"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmuserinfo = New frmUserInformation()
                If frmuserinfo.ShowDialog() = DialogResult.OK Then
                    task = scheduleTasks.CreateTask("ZenvaVan Incremental Backup")
                    task.ApplicationName = Application.StartupPath & "\dvScheduleBackup.exe"
                    task.WorkingDirectory = Application.StartupPath
                    ' "\I" is the argument that tells dvScheduleBackup.exe to run an incremental
                    ' backup.
                    task.Parameters = "\I"

                    task.SetAccountInformation(frmuserinfo.txtUserName.Text, frmuserinfo.txtPassword.Text)


                    If task.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        task.Save()
                        lblIncrBackup.Visible = True
                        btnIncreCancel.Visible = True
                        lblIncrBackup.Text = task.Triggers(0).ToString
                        brnIncBackup.Visible = False
                        lblIncrBackup.Left = 127
                        lblIncrBackup.ToolTip = task.Triggers(0).ToString
                    End If
                Else
                    Exit Sub
                End If

            Else

                If task.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    task.Save()
                    ' Each pass repeats the same assignments from trigger 0, so the number of
                    ' triggers does not change the result.
                    For triggerNumber = 0 To task.Triggers.Count - 1
                        lblIncrBackup.Visible = True
                        btnIncreCancel.Visible = True
                        lblIncrBackup.Text = task.Triggers(0).ToString
                        brnIncBackup.Visible = False
                        lblIncrBackup.Left = 127
                        lblIncrBackup.ToolTip = task.Triggers(0).ToString
                    Next
                End If

            End If

        Catch ex As Exception
            ' Unlike the full-backup rollback, this also writes backupflag "manual" inside the
            ' ignored-error block.
            Try
                scheduleTasks = New ScheduledTasks
                scheduleTasks.DeleteTask("ZenvaVan Incremental Backup")
                lblIncrBackup.Visible = False
                btnIncreCancel.Visible = False
                brnIncBackup.Visible = True
                lblIncrBackup.Left = 255
                lblIncrBackup.Text = "Incremental"
                lblIncrBackup.ToolTip = ""
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "manual")
            Catch ex3 As Exception

            End Try
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR47"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the full-backup task only after the user answers Yes to BR18, then restores the
    ''' controls to the layout used before scheduling.
    ''' </summary>
    Private Sub btnCancelMain_Click(sender As Object, e As EventArgs) Handles btnCancelMain.Click
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR18"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim scheduleTasks As New ScheduledTasks
            scheduleTasks.DeleteTask("ZenvaVan Full Backup")
            lblMainBackup.Visible = False
            btnCancelMain.Visible = False
            lblFullbackup.Enabled = True
            btnFullbackup.Visible = True
            lblMainBackup.Left = 255
            lblMainBackup.Text = "Main"
            lblMainBackup.ToolTip = ""

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the full cancel, but it also resets backupflag to "manual", which makes
    ''' defaultSettingRestore read Full_backuplocation next time.
    ''' </summary>
    Private Sub btnIncreCancel_Click(sender As Object, e As EventArgs) Handles btnIncreCancel.Click
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR18"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim scheduleTasks As New ScheduledTasks
            scheduleTasks.DeleteTask("ZenvaVan Incremental Backup")
            lblIncrBackup.Visible = False
            btnIncreCancel.Visible = False
            brnIncBackup.Visible = True
            lblIncrBackup.Left = 255
            lblIncrBackup.Text = "Incremental"
            lblIncrBackup.ToolTip = ""
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "manual")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the restore group. When SQL is not managed here, only the message panel is shown,
    ''' moved to the top, and nothing is read from the registry.
    ''' </summary>
    Private Sub defaultSettingRestore()

        Try
            If blnSQLhandleByUS Then
                grpRestore.Visible = True
                pnlRestoreMesssage.Visible = False
            Else
                grpRestore.Visible = False
                pnlRestoreMesssage.Visible = True
                pnlRestoreMesssage.Top = 12

                Exit Sub

            End If
            ' Any other backupflag value leaves txtRestoreLocation as it was before this call.
            If backupflag = "sch" Then
                txtRestoreLocation.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("scheduleBackupLocation")
            ElseIf backupflag = "manual" Then
                txtRestoreLocation.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Full_backuplocation")
            End If
            ' A missing or empty folder disables the full-restore list and clears the text, so the
            ' user must browse for a location.
            If Directory.Exists(txtRestoreLocation.Text.Trim) Then
                devfullddl(txtRestoreLocation.Text.Trim)

            Else
                cmbFullRestoreFile.Enabled = False
                txtRestoreLocation.Text = ""
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves SelectedPath empty, which clears the location and skips
    ''' reloading the lists.
    ''' </summary>
    Private Sub btnBrowseLocation_Click(sender As Object, e As EventArgs) Handles btnBrowseLocation.Click
        Try
            Dim fld As New FolderBrowserDialog()
            fld.ShowNewFolderButton = True
            fld.Description = "Select a location:"
            fld.ShowDialog()
            If fld.SelectedPath.Length <> 0 Then
                txtRestoreLocation.Text = fld.SelectedPath
            Else
                txtRestoreLocation.Text = ""
                Exit Sub
            End If

            fld.Dispose()
            restore_pathlocation = fld.SelectedPath
            devfullddl(restore_pathlocation)

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears both restore lists, then fills only the full-restore list. If pathloc contains
    ''' mainFolderName, the single backup folder named in the path is listed. Otherwise the
    ''' top-level subfolders of pathloc whose names start with mainFolderName are listed.
    ''' </summary>
    Private Sub devfullddl(pathloc As String)
        cmbFullRestoreFile.Enabled = True
        finalfullrestorepath = Nothing
        Try
            cmbFullRestoreFile.Properties.Items.Clear()
            cmbIncRestoreFile.Properties.Items.Clear()

            Dim index_backup As Integer
            ' InStr is 1-based and returns 0 when the name is not found. For example, if
            ' mainFolderName were "Bkp_" and pathloc "E:\Store\Bkp_A\Full", the index is 10. Then
            ' pathstring is "E:\Store\" and the tail "Bkp_A\Full" is cut at its first backslash to
            ' "Bkp_A". That gives finalfullrestorepath "E:\Store\Bkp_A".
            index_backup = InStr(pathloc, mainFolderName)
            If Not index_backup = 0 Then
                Dim pathstring As String
                pathstring = pathloc.Substring(0, index_backup - 1)
                backup_foldername = pathloc.Substring(pathstring.Length, pathloc.Length - pathstring.Length)

                If backup_foldername.Contains("\") Then

                    backup_foldername = backup_foldername.Substring(0, backup_foldername.IndexOf("\"))

                    cmbFullRestoreFile.Properties.Items.Add(backup_foldername)
                    finalfullrestorepath = pathstring + backup_foldername
                Else
                    cmbFullRestoreFile.Properties.Items.Add(backup_foldername)
                    finalfullrestorepath = pathstring + backup_foldername
                End If

                Exit Sub
            End If

            ' This branch does not set finalfullrestorepath, so it stays Nothing after listing.
            dinames = Directory.GetDirectories(pathloc, mainFolderName & "*", SearchOption.TopDirectoryOnly)
            For i As Integer = 0 To dinames.Length - 1
                ' Keeps only the text after the last backslash, so each item is a bare folder
                ' name, not a full path.
                cmbFullRestoreFile.Properties.Items.Add(dinames(i).Remove(0, dinames(i).LastIndexOf("\") + 1))

            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
