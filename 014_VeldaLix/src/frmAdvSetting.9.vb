' Drives two parts of the advanced-settings form: the services grid with its per-row and bulk
' start, stop and restart actions, and the backup settings. The backup code reads stored folder
' locations from the application's registry key under HKLM and existing schedules from the Windows
' Task Scheduler to fill the backup panel. It validates the folder the user picks for scheduled
' backups against the SQL Server service's logon account before saving it, and it runs a manual
' full backup on a worker thread. Handlers log exceptions with WriteLogServer and show them only
' when show_error is set.
Imports System.ComponentModel
Imports galbeRio.ModMain
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data
Imports System.Diagnostics
Imports Microsoft.Win32
Imports TaskScheduler
Imports DevExpress.XtraEditors
Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Progress windows created when visibility is called with True and closed and disposed when it
    ''' is called with False; the False call uses the instance stored by the earlier True call for
    ''' the same type.
    ''' </summary>
    Dim frmBackupImage As frmBackuRestoreProcessingImage
    Dim frmRestore As frmBackuRestoreProcessingImage
    Private a As String

#Region "Services Stuff Start here"
    ''' <summary>
    ''' Each time the grid asks for a cell editor in one of the four action columns, a new
    ''' picture-edit repository item is built and its Click is wired to the matching handler. The
    ''' form field is overwritten on every call, so it holds the item for the most recent cell only.
    ''' Other columns keep their default editor.
    ''' </summary>
    Private Sub gvServices_CustomRowCellEdit(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvServices.CustomRowCellEdit
        If e.Column.FieldName = "Start" Then
            btnStart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            e.RepositoryItem = btnStart
            AddHandler btnStart.Click, AddressOf btnStart_Click
        ElseIf e.Column.FieldName = "Stopped" Then
            btnStop = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            e.RepositoryItem = btnStop
            AddHandler btnStop.Click, AddressOf btnStop_Click
        ElseIf e.Column.FieldName = "Restart" Then
            btnRestart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            e.RepositoryItem = btnRestart
            AddHandler btnRestart.Click, AddressOf btnRestart_Click
        ElseIf e.Column.FieldName = "Change" Then
            btnChangeLogon = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            e.RepositoryItem = btnChangeLogon
            AddHandler btnChangeLogon.Click, AddressOf btnChangeLogon_Click

        End If
    End Sub


    ''' <summary>
    ''' The three bulk buttons share one pattern: delegate to the all-services routine and report
    ''' any exception rather than let it leave the event handler.
    ''' </summary>
    Private Sub btnStopAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopAll.Click
        Try
            StopAllServices()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnStartAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartAll.Click
        Try
            StartAllServices()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnRestartAll_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartAll.Click
        Try
            RestartAllServices()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "backup/restore Stuff Start here"
    ''' <summary>
    ''' type is matched case-insensitively, and any value other than backup or restore does nothing.
    ''' Calls with True and then False must be paired for the same type.
    ''' </summary>
    Sub visibility(ByVal type As String, ByVal blnStartStop As Boolean)
        Try
            Select Case type.ToLower
                Case "backup"
                    If blnStartStop Then
                        frmBackupImage = New frmBackuRestoreProcessingImage("BACKUP")
                        frmBackupImage.Show()
                        ' Disabling this form blocks user input while the progress window is
                        ' showing.
                        Me.Enabled = False
                    Else
                        frmBackupImage.Close()
                        frmBackupImage.Dispose()
                        Me.Enabled = True
                        ' Only the backup branch gives focus back to this form after re-enabling
                        ' it.
                        Me.Focus()
                    End If
                Case "restore"
                    If blnStartStop Then
                        frmRestore = New frmBackuRestoreProcessingImage("RESTORE")
                        frmRestore.Show()
                        Me.Enabled = False
                    Else
                        frmRestore.Close()
                        frmRestore.Dispose()
                        Me.Enabled = True
                    End If
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the backup panel from the registry and from two named scheduled tasks, one for full
    ''' backups and one for incremental backups, and toggles the schedule and cancel controls to
    ''' match.
    ''' </summary>
    Private Sub defaultSettingBackup()
        Dim strBackUpSetting1 As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Full_backuplocation")
        Dim strBackUpSetting As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("schBackupLocation")

        Dim schTask As ScheduledTasks
        Dim readExistingTask As TaskScheduler.Task
        Dim iCount As Short
        Dim iCount1 As Short
        Try
            pnlOwn.Visible = True
            ' When the database is not managed by the application, only the read-only panel with
            ' instance\database and repository location is shown, and the Task Scheduler is never
            ' opened.
            If blnSQLhandleByUS Then
                pnlOwn.Visible = True
                pnlUser.Visible = False
            Else
                pnlOwn.Visible = False
                pnlUser.Visible = True
                lblDBName.Text = sqlInstanceName & "\" & dbName
                lblDocsName.Text = RepoLocation
                Exit Sub
            End If

            If strBackUpSetting1 = Nothing Then
                txtBackupLoc.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("BackupLocation")
            Else
                ' Keeps the folder part with its trailing backslash, for example
                ' "D:\Backups\full.bak" becomes "D:\Backups\". A value without a backslash gives
                ' LastIndexOf -1, plus 1 is 0, so the result is an empty string.
                txtBackupLoc.Text = strBackUpSetting1.Substring(0, strBackUpSetting1.LastIndexOf("\") + 1)
            End If
            If strBackUpSetting = Nothing Then
                txtBackupSchLoc.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("BackupLocation")
            Else
                txtBackupSchLoc.Text = strBackUpSetting.Substring(0, strBackUpSetting.LastIndexOf("\") + 1)
            End If

            schTask = New ScheduledTasks()
            ' OpenTask returns Nothing when no task has that name. When the task exists, the loop
            ' rewrites the label on every pass, so the text of the last trigger is what stays.
            readExistingTask = schTask.OpenTask("ZenvaVan Full Backup")
            If Not (readExistingTask Is Nothing) Then

                For iCount = 0 To CShort(readExistingTask.Triggers.Count - 1)
                    lblMainBackup.Text = readExistingTask.Triggers.Item(iCount).ToString
                    lblMainBackup.ToolTip = readExistingTask.Triggers.Item(iCount).ToString

                Next
                readExistingTask.Close()
                readExistingTask = Nothing
                lblMainBackup.Enabled = True
                btnCancelMain.Visible = True
                btnFullbackup.Visible = False
                ' The label moves left when a schedule exists; the "no schedule" branch puts it
                ' back at 255.
                lblMainBackup.Left = 84

            Else
                lblMainBackup.Visible = False
                btnCancelMain.Visible = False
                lblFullbackup.Enabled = True
                btnFullbackup.Visible = True
                lblMainBackup.Left = 255
                lblMainBackup.ToolTip = ""
            End If
            readExistingTask = schTask.OpenTask("ZenvaVan Incremental Backup")
            If Not (readExistingTask Is Nothing) Then

                For iCount1 = 0 To CShort(readExistingTask.Triggers.Count - 1)
                    lblIncrBackup.Visible = True
                    btnIncreCancel.Visible = True
                    ' The incremental label always shows trigger 0, whatever the loop index is.
                    lblIncrBackup.Text = readExistingTask.Triggers.Item(0).ToString
                    brnIncBackup.Visible = False
                    lblIncrBackup.Left = 127
                    lblIncrBackup.ToolTip = readExistingTask.Triggers.Item(0).ToString

                Next
                readExistingTask.Close()
                readExistingTask = Nothing
            Else
                lblIncrBackup.Visible = False
                btnIncreCancel.Visible = False
                brnIncBackup.Visible = True
                lblIncrBackup.Left = 255
                lblIncrBackup.ToolTip = ""
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' schTask is still Nothing when the method left early through the user-panel branch,
            ' so this check guards the Dispose.
            If schTask IsNot Nothing Then
                schTask.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both browse buttons share this handler, and the sender's Name decides which textbox gets the
    ''' path. Only the scheduled-backup location goes through validation and is saved to the
    ''' registry here.
    ''' </summary>
    Private Sub btnBrowLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowLoc.Click, btnBrowSche.Click
        Dim selFolder As FolderBrowserDialog
        Dim _drivetype As String
        If Not blnSQLhandleByUS Then
            XtraMessageBox.Show(Message("BR45"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        selFolder = New System.Windows.Forms.FolderBrowserDialog
        Try
            selFolder.ShowNewFolderButton = True
            selFolder.Description = "Select a location for backup folder set"

            selFolder.ShowDialog()
            ' A freshly created dialog has an empty SelectedPath, so cancelling it changes
            ' nothing.
            If selFolder.SelectedPath.Length <> 0 Then
                If CType(sender, DevExpress.XtraEditors.SimpleButton).Name = "btnBrowLoc" Then
                    txtBackupLoc.Text = selFolder.SelectedPath
                ElseIf CType(sender, DevExpress.XtraEditors.SimpleButton).Name = "btnBrowSche" Then
                    txtBackupSchLoc.Text = selFolder.SelectedPath
                    ' A UNC path is refused while the SQL Server instance service logs on as
                    ' LocalSystem. The textbox then goes back to the saved scheduled location, or
                    ' is cleared if none is saved.
                    If txtBackupSchLoc.Text.StartsWith("\\") = True Then
                        If getServiceLogon("MSSQL$ZENVAVAN") = "LocalSystem" Then
                            XtraMessageBox.Show(Message("BR53"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation") = "" Then
                                txtBackupSchLoc.Text = ""
                            Else
                                txtBackupSchLoc.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
                            End If
                            Exit Sub
                        End If
                    End If
                    ' Passes the first two characters, for example "Z:" from "Z:\Backups".
                    _drivetype = GetDriveType(txtBackupSchLoc.Text.Trim.Substring(0, 2))
                    ' Drive type "4" gets the same LocalSystem refusal as a UNC path. For any
                    ' other logon account, the drive must resolve through UNCPath.
                    If _drivetype = "4" Then
                        If getServiceLogon("MSSQL$ZENVAVAN") = "LocalSystem" Then
                            XtraMessageBox.Show(Message("BR53"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation") = "" Then
                                txtBackupSchLoc.Text = ""
                            Else
                                txtBackupSchLoc.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
                            End If
                            Exit Sub
                        Else
                            ' The resolved UNC string is only checked for emptiness. The textbox
                            ' keeps the drive-letter form, and that form is what gets saved.
                            Dim strTemp As String = UNCPath(Mid(txtBackupSchLoc.Text.Trim, 1, 2))
                            If strTemp = "" Then
                                XtraMessageBox.Show(Message("SE24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation") = "" Then
                                    txtBackupSchLoc.Text = ""
                                Else
                                    txtBackupSchLoc.Text = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                    ' When the new path differs from the stored one, or nothing is stored yet,
                    ' backupflag is set to manual before the stored location is overwritten.
                    If chkOldSchBackupLocationComparison(txtBackupSchLoc.Text.Trim) = False Then
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "manual")
                    End If
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("schBackupLocation", txtBackupSchLoc.Text.Trim)
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            selFolder.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a non-empty stored scheduled location equals strLocPath exactly. The
    ''' caller uses False to mark the location as changed.
    ''' </summary>
    Private Function chkOldSchBackupLocationComparison(ByVal strLocPath As String) As Boolean
        Dim OldValue As String
        OldValue = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
        Try
            If OldValue = Nothing Or OldValue = "" Then
                Return False
            End If

            If Not strLocPath = OldValue Then
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks that a manual backup folder is set and that no scheduled-backup process is running,
    ''' then starts manual_fullbackup on a new thread so the UI stays responsive. The thread is not
    ''' joined, so the handler returns at once.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim Thr As Threading.Thread
        Dim proccess1() As Process
        Dim proccess11 As Process
        Try
            ' blnScheduleProcess is a shared flag, so it is cleared first; a value left over from
            ' an earlier click would otherwise block the backup.
            blnScheduleProcess = False

            If txtBackupLoc.Text.Trim = "" Then
                XtraMessageBox.Show(Message("BR51"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Try
                ' A single process with that name is enough to set the flag. An error while
                ' listing processes is swallowed and counts as no process running.
                proccess1 = Process.GetProcessesByName("dvScheduleBackup")
                For Each proccess11 In proccess1
                    blnScheduleProcess = True
                    Exit For
                Next
            Catch ex As Exception

            End Try

            If blnScheduleProcess Then
                XtraMessageBox.Show(Message("BR55"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Thr = New Threading.Thread(AddressOf manual_fullbackup)
            Thr.Start()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
