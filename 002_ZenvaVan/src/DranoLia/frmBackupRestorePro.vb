' Runs the backup and restore wizard as a tabbed form: page 0 chooses manual or scheduled backup,
' page 1 sets up a manual backup to a local folder or to optical media, page 2 shows the scheduled
' backup tasks, page 3 sets up a restore, and page 4 shows progress. The Next handler checks the
' page's input, then starts LocalBackup, MediaBackup, LocalRestore or MediaRestore on the shared
' `thread` field. The closing handler reads that same field, together with the burner's state, to
' decide whether the form may close. blnBackup decides at load time whether the form acts as the
' backup wizard or the restore wizard. A media-check timer and the blnTimerStop flag decide when
' Next is enabled on the media backup page.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Drawing.Imaging
Imports Openvault
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Management
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient
Imports DevelopDotNet.Compression

Namespace DranoLia
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Closing is refused while work is still in progress. The burner being in state 2 blocks it
    ''' outright, and a running worker thread is aborted but the form stays open. Once the thread
    ''' has finished, a media backup whose burner is not idle has its burner operation aborted. In
    ''' each of these cases the user must close the form again.
    ''' </summary>
    Private Sub frmBackupRestore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            If Not thread Is Nothing Then
                If MCDBurner.CtlState = 2 Then
                    e.Cancel = True
                    Exit Sub
                ElseIf thread.ThreadState = Threading.ThreadState.Running Then
                    thread.Abort()
                    cmdCancel.Enabled = False
                    e.Cancel = True
                    Exit Sub
                Else
                    ' This branch only applies to media backups, because local backups never drive
                    ' the burner. On every close that reaches this point, the temporary folder is
                    ' deleted further down, even when the close was cancelled here.
                    If MCDBurner.CtlState <> 0 And rbtnBackupType.SelectedIndex = Backup_Type.mediabackup Then
                        XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If blnBackup = True Then
                            lblMessage.Text = "Aborting backup..."
                        Else
                            lblMessage.Text = "Aborting restore..."
                        End If

                        cmdCancel.Enabled = False
                        Application.DoEvents()
                        MCDBurner.AbortOperation()
                        ' Passing an infinite due time stops the progress timer, so it no longer
                        ' writes to the labels while the abort is under way.
                        tmrProgress.Change(Timeout.Infinite, 500)

                        ' This loop blocks the UI thread until the burner reports state 0 (idle),
                        ' so the final "aborted" message is shown only after the burner has really
                        ' stopped.
                        While (MCDBurner.CtlState <> 0)
                        End While

                        If blnBackup = True Then
                            lblMessage.Text = "Backup aborted by user."
                        Else
                            lblMessage.Text = "Restore aborted by user."
                        End If
                        cmdCancel.Enabled = True
                        e.Cancel = True
                    End If
                    If Directory.Exists(TmpDir) Then
                        DeleteFolder(TmpDir)
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the device lists from the burner and then sets up the form as either the backup wizard
    ''' or the restore wizard. In restore mode it also reads the configuration file found in the
    ''' saved restore location.
    ''' </summary>
    Private Sub frmBackupRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            GetBackupSettings()
            Dim i As Short
            For i = 0 To MCDBurner.DeviceCount - 1
                ' Only the text after the first comma of the device name is shown. If the name has
                ' no comma, IndexOf returns -1, so the whole name is used.
                cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                cmbRestoreDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                ' rmDrives keeps the first two characters of that trimmed name, which is the drive
                ' prefix in the same position as each device in the combo boxes. For example,
                ' "0,E: Writer" gives "E:".
                rmDrives.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1).Substring(0, 2))
            Next i

            If blnBackup = True Then
                Me.Text = strDVTitle & " - Backup Wizard"
                lblBackupDescription.Text = "Use the manual backup option to backup the Document Repository to any local or network drives, CD/DVD media or removable drives."
                cmdBack.Enabled = False
                cbxEraseDisk.Enabled = False
                cmbEraseType.Enabled = False
                MCDBurner.AuthorizationName = "Sample Licensee"
                MCDBurner.AuthorizationKey = "YOUR_AUTHORIZATION_KEY"
                ' The first burner is selected by default, so the media check has a device to
                ' query before the user picks one.
                If MCDBurner.DeviceCount > 0 Then
                    MCDBurner.SelectDevice(0)
                    cmbBackupDevice.SelectedIndex = 0
                End If
            Else
                Me.Text = "Restore Wizard"
                lblRestoreDescription.Text = "Locate the file named ""DVbackconf.dvf"" from a previous full backup folder. Select incremental backups, if any, to restore the repository to that time."
                cmdBack.Visible = False
                cmdNext.Text = "&Start"
                ' Restore mode skips the backup pages and opens directly on the restore page
                ' (index 3). Back is hidden, so the user cannot move to the backup pages.
                Me.tcBackupRestore.SelectedTabPageIndex = 3
                txtRestorePath.Text = RestoreLocation

                If File.Exists(txtRestorePath.Text & "\DVbackconf.dvf") Then
                    Dim strIN As StreamReader = File.OpenText(txtRestorePath.Text & "\DVbackconf.dvf")
                    lblLocFileName.Text = "     File Name: " & strIN.ReadLine
                    Dim dtDate As String = strIN.ReadLine
                    ' A date without "M" (no AM/PM) is treated as fixed-width "MM/dd/yyyy HH:mm"
                    ' and shown again in the current culture. For example, "03/15/2009 14:30"
                    ' takes the year from 6-10, the month from 0-2, the day from 3-5, the hour
                    ' from 11-13 and the minute from 14-16. Dates that include AM/PM are shown as
                    ' stored.
                    If InStr(dtDate, "M", CompareMethod.Text) = 0 Then
                        Dim newdate As New DateTime(CInt(dtDate.Substring(6, 4)), CInt(dtDate.Substring(0, 2)), CInt(dtDate.Substring(3, 2)), CInt(dtDate.Substring(11, 2)), CInt(dtDate.Substring(14, 2)), 0)
                        Dim SortableDateTime As DateTime = newdate
                        dtDate = SortableDateTime.ToString
                        ' The last three characters are removed to drop the ":00" seconds that
                        ' ToString adds in common culture formats.
                        dtDate = dtDate.Substring(0, dtDate.Length - 3)
                    End If
                    lblLocDateTime.Text = " Backup Date: " & dtDate
                    Dim str As String
                    Do
                        str = strIN.ReadLine
                        If Not str Is Nothing Then
                            ' A three-character line such as "3.1" is taken as the database
                            ' version of the backup. Continue Do skips the second ReadLine,
                            ' because the version takes up only one line. Every other line is
                            ' listed as an increment, and the line after it is skipped.
                            If str.Length = 3 Then
                                blnVerConfig = True
                                strRestoreDBVer = str
                                Continue Do
                            Else
                                cmbBackupIncrements.Properties.Items.Add(str)
                            End If
                        End If
                        strIN.ReadLine()
                    Loop Until str Is Nothing
                    strIN.Close()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the wizard forward from the current page. Pages that start work (1 and 3) check their
    ''' input first and leave the page unchanged on any failure. Once a worker thread starts, the
    ''' form moves to page 4, where Back and Next are disabled at the end of this method.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try

            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 0
                    ' Index 0 is a manual backup, which goes to page 1. Any other choice shows the
                    ' scheduled-task view on page 2.
                    If rbtnBackup.SelectedIndex = 0 Then
                        If txtLocalBackupFileName.Text.Length = 0 Then
                            ' Default names are filled in only when the fields are empty, so a
                            ' name the user typed survives going Back and Next. dtBackupDate
                            ' records when the local default name was made.
                            txtLocalBackupFileName.Text = ("Melranex Backup " & Format(Now(), "dd-MMM-yyyy HH.mm")).Trim
                            dtBackupDate = Now()
                        End If
                        If txtMediaBackupFileName.Text.Length = 0 Then
                            txtMediaBackupFileName.Text = ("Melranex Backup " & Format(Now(), "dd-MMM-yyyy HH.mm")).Trim
                        End If
                        lblManualBackupDescription.Text = "Use this option to take a full backup of the repository. If you have taken a full backup in the past, you may want to take an incremental backup to conserve space."

                        If txtBackupLocation.Text.Length = 0 Then
                            txtBackupLocation.Text = BackupLocation
                        End If
                        Me.tcBackupRestore.SelectedTabPageIndex = 1
                        ' Media backup starts the timer that polls the disc. Next stays enabled or
                        ' disabled according to whether usable media is found.
                        If rbtnBackupType.SelectedIndex = Backup_Type.mediabackup Then
                            cmdNext.Text = "&Start"
                            tmrMediaCheck.Enabled = True
                        End If
                    Else
                        Dim Scheduler As New TaskScheduler.ScheduledTasks
                        Dim tsTask As TaskScheduler.Task
                        Dim i As Short
                        txtSchBackupFileName.Text = schBackupFileName
                        If txtSchBackupFileName.Text.Length = 0 Then
                            txtSchBackupFileName.Text = schBackupFileName
                        End If

                        cmbFullBackupSchedule.Properties.Items.Clear()
                        ' The task's triggers are listed. "<Not Scheduled>" means the task exists
                        ' but has no triggers, and "<Not Created>" means the task could not be
                        ' opened. In the "<Not Created>" case the button caption is left as it
                        ' was.
                        tsTask = Scheduler.OpenTask("ZenvaVan Full Backup")
                        If Not tsTask Is Nothing Then
                            txtSchBackupLocation.Text = schBackupLocation
                            For i = 0 To tsTask.Triggers.Count - 1
                                cmbFullBackupSchedule.Properties.Items.Add(tsTask.Triggers.Item(i).ToString)
                            Next i

                            If cmbFullBackupSchedule.Properties.Items.Count <> 0 Then
                                cmbFullBackupSchedule.SelectedIndex = 0
                                cmdScheduleFullBackup.Text = "Edit"
                            Else
                                cmbFullBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                                cmbFullBackupSchedule.SelectedIndex = 0
                                cmdScheduleFullBackup.Text = "Schedule"
                            End If
                            ' Each task is closed before the variable is reused for the
                            ' incremental task.
                            tsTask.Close()
                            tsTask = Nothing
                        Else
                            cmbFullBackupSchedule.Properties.Items.Add("<Not Created>")
                            cmbFullBackupSchedule.SelectedIndex = 0
                        End If
                        cmbIncrementalBackupSchedule.Properties.Items.Clear()
                        tsTask = Scheduler.OpenTask("ZenvaVan Incremental Backup")
                        If Not tsTask Is Nothing Then
                            For i = 0 To tsTask.Triggers.Count - 1
                                cmbIncrementalBackupSchedule.Properties.Items.Add(tsTask.Triggers.Item(i).ToString)
                            Next i
                            If cmbIncrementalBackupSchedule.Properties.Items.Count <> 0 Then
                                cmbIncrementalBackupSchedule.SelectedIndex = 0
                                cmdScheduleIncrementalBackup.Text = "Edit"
                            Else
                                cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                                cmbIncrementalBackupSchedule.SelectedIndex = 0
                                cmdScheduleIncrementalBackup.Text = "Schedule"
                            End If
                            tsTask.Close()
                            tsTask = Nothing
                        Else
                            cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Created>")
                            cmbIncrementalBackupSchedule.SelectedIndex = 0
                        End If
                        tcBackupRestore.SelectedTabPageIndex = 2
                        ' Page 2 has no Next step. Back is moved into Next's position and Cancel
                        ' becomes Finish. cmdBack_Click undoes these changes.
                        cmdNext.Visible = False
                        cmdBack.Left = cmdNext.Left
                        cmdCancel.Text = "&Finish"
                    End If
                Case 1
                    ' The media timer is stopped, and blnTimerStop is also set, so a tick already
                    ' queued does nothing in the tick handler. Without this, such a tick could
                    ' enable Next while the backup runs.
                    If CheckData() = False Then Exit Sub
                    tmrMediaCheck.Stop()
                    tmrMediaCheck.Enabled = False
                    blnTimerStop = True
                    If rbtnBackupType.SelectedIndex = Backup_Type.localbackup Then
                        ' chkDriveSpace(True) checks the space needed for a local backup. If it
                        ' fails, the user stays on page 1.
                        If chkDriveSpace(True) = True Then
                            Try
                                ' Failures to stop indexing are ignored, except when the service
                                ' could not be opened at all. That error is rethrown so that the
                                ' outer handler can show the failed state.
                                stop_indexing()
                            Catch ex As Exception
                                If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer", CompareMethod.Binary) > 0 Then Throw (ex)
                            End Try
                            strBackupFileName = txtLocalBackupFileName.Text
                            tcBackupRestore.SelectedTabPageIndex = 4
                            Application.DoEvents()
                            picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "LocalBackup.gif"))
                            Application.DoEvents()
                            thread = New Thread(New ThreadStart(AddressOf LocalBackup))
                            thread.Start()
                        Else
                            XtraMessageBox.Show(Me, Message("BR13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Else
                        If chkDriveSpace(False) = False Then
                            XtraMessageBox.Show(Me, Message("BR22"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        Application.DoEvents()
                        If cbxEraseDisk.Checked = False Then
                            ' The usable disc space is the number of free 2048-byte blocks minus a
                            ' 5 MB (5242880-byte) reserve. For example, 100000 free blocks give
                            ' 204800000 - 5242880 = 199557120 bytes. A backup larger than this is
                            ' refused only on a disc that already holds sessions. On a blank disc
                            ' the backup can still go ahead.
                            If backupsize() > (MCDBurner.FreeBlocksOnDisc * 2048L - (5242880L)) Then
                                If MCDBurner.TotalBlocksOnDisc <> MCDBurner.FreeBlocksOnDisc And MCDBurner.SessionsOnDisc <> 0 Then
                                    XtraMessageBox.Show(Message("BR23"), strDVTitle)
                                    Exit Sub
                                End If
                            End If
                            ' splitSize is set only when the disc is not being erased, so the free
                            ' space measured on the current disc limits the backup.
                            splitSize = MCDBurner.FreeBlocksOnDisc * 2048L - (5242880L)
                        End If
                        Try
                            stop_indexing()
                        Catch ex As Exception
                            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer", CompareMethod.Binary) > 0 Then Throw (ex)
                        End Try
                        strBackupFileName = txtMediaBackupFileName.Text
                        tcBackupRestore.SelectedTabPageIndex = 4
                        picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "hourglass.gif"))
                        Application.DoEvents()
                        ' The media backup takes its time stamp just before the thread starts, not
                        ' when the default name was made.
                        dtBackupDate = Now()
                        thread = New Thread(New ThreadStart(AddressOf MediaBackup))
                        thread.Start()
                    End If
                Case 2

                Case 3
                    ' Index 0 restores from a folder, and any other choice restores from a disc in
                    ' a burner device. Both paths need a selection, a passing restoreCheck (a
                    ' return of 2 refuses the restore) and the user's confirmation before any work
                    ' starts.
                    If rbtnRestoreType.SelectedIndex = 0 Then
                        If cmbBackupIncrements.SelectedIndex = -1 Then
                            XtraMessageBox.Show(Message("BR33"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If txtRestorePath.Text.Trim = "" Then
                            XtraMessageBox.Show(Me, Message("BR24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If restoreCheck(True) = 2 Then
                            XtraMessageBox.Show(Me, Message("BR25"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If XtraMessageBox.Show(Message("BR32"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            ' With no version line in the configuration file, the user must
                            ' confirm before the restore can go ahead.
                            If strRestoreDBVer Is Nothing OrElse strRestoreDBVer = "" Then
                                If XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                End If
                            Else
                                Dim i As Integer
                                If strRestoreDBVer = "3.0" OrElse strRestoreDBVer = "3.1" Then
                                    i = 1
                                Else
                                    i = 0
                                End If
                                ' `i` is 1 only for a 3.0 or 3.1 backup. The comparison gives True
                                ' (-1) or False (0), so the And is non-zero only when the backup
                                ' is 3.0 or 3.1 and the running software is 3.5. In that case no
                                ' prompt is shown, and FirstRun is set in the current user's
                                ' registry key instead.
                                If (i And strSoftVersion = "3.5") Then
                                    Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                                        If regKey IsNot Nothing Then regKey.SetValue("FirstRun", "True")
                                    End Using
                                ElseIf strRestoreDBVer <> strSoftVersion Then
                                    If XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        Application.DoEvents()
                        picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "LocalRestore.gif"))
                        tcBackupRestore.SelectedTabPageIndex = 4
                        ' The service is stopped only on the folder-restore path, and just before
                        ' the worker starts.
                        RestoreOptimization_StopService()
                        thread = New Thread(New ThreadStart(AddressOf LocalRestore))
                        thread.Start()
                    Else
                        If cmbRestoreDevice.SelectedIndex = -1 Then
                            XtraMessageBox.Show(Me, Message("BR26"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If cmbBackupFolder.SelectedIndex = -1 Then
                            XtraMessageBox.Show(Me, Message("BR24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If restoreCheck(False) = 2 Then
                            XtraMessageBox.Show(Me, Message("BR25"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If XtraMessageBox.Show(Message("BR32"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            ' This version check works the same way as the one on the
                            ' folder-restore path.
                            If strRestoreDBVer Is Nothing OrElse strRestoreDBVer = "" Then
                                If XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                End If
                            Else
                                Dim i As Integer
                                If strRestoreDBVer = "3.0" OrElse strRestoreDBVer = "3.1" Then
                                    i = 1
                                Else
                                    i = 0
                                End If
                                If (i And strSoftVersion = "3.5") Then
                                    Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                                        If regKey IsNot Nothing Then regKey.SetValue("FirstRun", "True")
                                    End Using
                                ElseIf strRestoreDBVer <> strSoftVersion Then
                                    If XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        Application.DoEvents()
                        picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "MediaRestore.gif"))
                        tcBackupRestore.SelectedTabPageIndex = 4
                        thread = New Thread(New ThreadStart(AddressOf MediaRestore))
                        thread.Start()
                    End If
            End Select
            ' Back is enabled on every page except page 4, where the worker owns the form until it
            ' finishes.
            cmdBack.Enabled = True
            If tcBackupRestore.SelectedTabPageIndex = 4 Then
                cmdBack.Enabled = False
                cmdNext.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The error raised when the indexing service cannot be opened leaves the wizard on
            ' page 4 in a failed state. Only Close remains enabled.
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer", CompareMethod.Binary) > 0 Then
                tcBackupRestore.SelectedTabPageIndex = 4
                picProcessImage.Visible = False
                lblMessage.Text = "Process failed due to errors"
                cmdBack.Enabled = False
                cmdNext.Enabled = False
                cmdCancel.Text = "&Close"
                cmdCancel.Enabled = True
            End If
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every page that can be reached returns to page 0, so Back is always disabled afterwards.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try

            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 1
                    cmdNext.Text = "&Next"
                    tcBackupRestore.SelectedTabPageIndex = 0
                    ' Polling stops once the user leaves the media page. Next is re-enabled
                    ' because the media check may have disabled it.
                    tmrMediaCheck.Enabled = False
                    cmdNext.Enabled = True
                Case 2
                    cmdCancel.Text = "&Cancel"
                    tcBackupRestore.SelectedTabPageIndex = 0
                    ' This moves Back back to its usual position, after case 0 of cmdNext_Click
                    ' placed it over Next on page 2.
                    cmdBack.Left = 272
                    cmdNext.Visible = True
            End Select
            cmdBack.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both backup types label Next as Start. Only media backup polls the disc, and local backup
    ''' enables Next right away.
    ''' </summary>
    Private Sub rbtnBackupType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnBackupType.SelectedIndexChanged
        Try
            If rbtnBackupType.SelectedIndex = Backup_Type.localbackup Then
                pnlLocalBackup.Visible = True
                pnlMediaBackup.Visible = False
                cmdNext.Text = "&Start"
                cmdNext.Enabled = True
                tmrMediaCheck.Enabled = False
            Else
                pnlMediaBackup.Visible = True
                pnlLocalBackup.Visible = False
                cmdNext.Text = "&Start"
                tmrMediaCheck.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A full backup gets a new default name with "/" in the short date replaced by "-", and ":" in
    ''' the 12-hour time replaced by ".". For example, "3/15/2009" at "02:30 PM" becomes "3-15-2009
    ''' 02.30 PM".
    ''' </summary>
    Private Sub rbtnFullIncremental_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnFullIncremental.SelectedIndexChanged
        Try

            If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then
                txtLocalBackupFileName.Text = ("Melranex Backup " & Replace(FormatDateTime(Today, DateFormat.ShortDate), "/", "-") & " " & Replace(Format(Now(), "hh:mm tt"), ":", ".")).Trim
                lblLocalBackupName.Enabled = True
                txtLocalBackupFileName.Enabled = True
                lblManualBackupDescription.Text = "Use this option to take a full backup of the repository. If you have taken a full backup in the past, you may want to take an incremental backup to conserve space."
            Else
                ' An incremental backup needs no name of its own, because it builds on a previous
                ' full backup's configuration file. The name field is therefore cleared and
                ' disabled.
                txtLocalBackupFileName.Text = String.Empty
                lblLocalBackupName.Enabled = False
                txtLocalBackupFileName.Enabled = False
                lblManualBackupDescription.Text = "Locate the file named ""DVbackconf.dvf"" from a previous full backup folder. This process will backup all the files and information that has changed since the last backup for the selected job."
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rbtnRestoreType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnRestoreType.SelectedIndexChanged
        Try

            ' The panel that is shown is also brought to the front, because the two panels share
            ' the same area.
            If rbtnRestoreType.SelectedIndex = 0 Then
                pnlMediaRestore.Visible = False
                Application.DoEvents()
                pnlLocalRestore.BringToFront()
                pnlLocalRestore.Visible = True
            Else
                pnlLocalRestore.Visible = False
                Application.DoEvents()
                pnlMediaRestore.BringToFront()
                pnlMediaRestore.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' If saving the settings fails, the form stays open. Otherwise Close runs the checks in the
    ''' FormClosing handler.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try

            If SaveBackupSetting() = False Then
                Exit Sub
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Next is enabled when MediaCheck passes. It is also enabled when the disc is ready but marked
    ''' not writable and the user chose to erase it, since erasing will make it usable. That second
    ''' case depends on the exact label text "Media not writable".
    ''' </summary>
    Private Sub tmrMediaCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            ' Ticks that arrive after a backup has started are ignored, so they cannot turn Next
            ' back on.
            If blnTimerStop = True Then Exit Sub
            If MediaCheck() = True Then
                cmdNext.Enabled = True
            Else
                If MCDBurner.DeviceCount > 0 Then
                    If MCDBurner.TestUnitReady = True And lblMedia.Text = "Media not writable" And cbxEraseDisk.Checked = True Then
                        cmdNext.Enabled = True
                    Else
                        cmdNext.Enabled = False
                    End If
                Else
                    cmdNext.Enabled = False
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
