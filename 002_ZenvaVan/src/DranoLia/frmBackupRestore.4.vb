' Restores a backup from a disc or drive and runs a CD/DVD burner control through writing,
' verifying, erasing and multi-disc spanning for backups, all from one dialog. MediaRestore does
' its UI work through Me.Invoke, passing label text in the shared strLabelMessage field, while
' tmrProgress_Tick polls the burner and hands the block count over in the editvalue field. Burner
' events form a chain: a finished write either starts verification or calls AfterCheck, a finished
' verification calls AfterCheck, and AfterCheck or the erase-done handler starts MediaBackup on a
' new thread for the next disc until SplitsBurnOnDisk reaches splits. Other handlers delete
' scheduled backup tasks, fill the device lists and stop or start the indexing service.
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Threading
Imports System.Management
Imports System.ServiceProcess
Imports TaskScheduler
Namespace DranoLia
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Schedule Backup"


    ''' <summary>
    ''' Parameterless delegate used to run dlgShowPicture on the form's thread through Me.Invoke.
    ''' </summary>
    Private Delegate Sub dlg()
    Public Delegate Sub DisplayDelegate()
    ''' <summary>
    ''' Reads the config file from the chosen backup folder, restores the index and database if
    ''' their files exist, then walks the disc set and restores each disc's docs folder. A missing
    ''' disc folder triggers an eject-and-prompt cycle that retries the same disc number. The safe
    ''' point is made before any data is touched, put back on failure and deleted on success. The
    ''' optimization service is stopped first and restarted in Finally on every exit path.
    ''' </summary>
    Private Sub MediaRestore()
        ' The first three characters of the device entry, trimmed, give the drive, and the folder
        ' chosen in cmbBackupFolder is appended to form the base folder.
        strRestoreSubDirectory = cmbRestoreDevice.Text.Substring(0, 3).Trim & "\" & cmbBackupFolder.Text
        ' Finally runs even after Exit Sub, so every failure path sets this flag first to keep
        ' Finally from ejecting the disc and reporting success.
        Dim blnRestoreFailed As Boolean = False
        Try
            ' Stopped before anything else; the matching start sits in Finally, so it also runs
            ' after the early return for a missing config.
            RestoreOptimization_StopService()

            strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
            ' Label text travels through strLabelMessage and Me.Invoke so the control is changed
            ' on the thread that owns the form.
            Me.Invoke(wl)
            ' A disc without the config is refused before the safe point is made, so nothing
            ' has to be put back.
            If File.Exists(strRestoreSubDirectory & "\DVbackconf.dvf") = False Then
                XtraMessageBox.Show(Me, Message("BR28"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                strLabelMessage = "Restore failed due to errors."
                Me.Invoke(wl)
                Me.Invoke(hp)
                Me.Invoke(cbc)
                ' Finally still restarts the service but skips the success steps.
                blnRestoreFailed = True
                Exit Sub
            End If
            ' The same flag gates CreateSafePoint here, RestoreSafePoint in Catch and
            ' DeleteSafePoint in Finally, which keeps the three calls paired.
            If blnCreateSafePoint Then
                CreateSafePoint()
            End If

            Dim strm As StreamReader
            ' The config holds four lines in fixed order: output path, number of discs, output
            ' file name and size. A non-numeric disc count or size makes CInt or CLng throw, which
            ' lands in the outer Catch and rolls the safe point back.
            strm = File.OpenText(strRestoreSubDirectory & "\DVbackconf.dvf")


            Dim OutputFilePath, OutputFileName As String
            Dim Tdisk As Int16
            Dim FileSize As Long
            Try
                OutputFilePath = strm.ReadLine()
                Tdisk = CInt(strm.ReadLine())
                OutputFileName = strm.ReadLine()
                FileSize = CLng(strm.ReadLine())
            Finally
                ' The reader is closed even when a line fails to parse.
                strm.Close()
            End Try

            ' Index and database come only from the base folder on the first disc, and both run
            ' before any documents are restored.
            If Directory.Exists(strRestoreSubDirectory & "\Idx Data") Then
                RestoreIndex()
            End If


            If File.Exists(strRestoreSubDirectory & "\DVPro.gbk") Then
                RestoreDB()
            End If

            ' x walks the disc numbers from 0 to Tdisk - 1; for a disc count of 3 it takes 0, 1
            ' and 2.
            Dim x As Byte
            For x = 0 To CByte(Tdisk - 1)
                ' The first disc uses the base folder; later discs use the base name with the disc
                ' number appended, e.g. base "Backup" becomes "Backup1" for x = 1 and "Backup2"
                ' for x = 2.
                If x > 0 Then
                    strRestoreSubDirectory &= CStr(x)
                End If

                If Directory.Exists(strRestoreSubDirectory) Then
                    If Directory.Exists(strRestoreSubDirectory & "\docs") Then
                        RestoreDocs(strRestoreSubDirectory & "\docs")
                    End If

                    ' The suffix is cut off again so the next pass appends to the bare base name;
                    ' using CStr(x).Length also works for two-digit numbers such as 10.
                    If x > 0 Then
                        strRestoreSubDirectory = strRestoreSubDirectory.Substring(0, strRestoreSubDirectory.Length - CStr(x).Length)
                    End If
                Else
                    ' No folder for this number means the wrong disc is in the drive, so the user
                    ' is asked for the next one.
                    Me.Invoke(hp)
                    strLabelMessage = "Restore requires next disk in the backup set"
                    Me.Invoke(wl)
                    MCDBurner.EjectMedium()
                    XtraMessageBox.Show(Message("BR30"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MCDBurner.LoadMedium()
                    ' Spins until the drive reports ready after the tray is loaded.
                    Do
                    Loop Until MCDBurner.TestUnitReady() = True

                    Me.Invoke(New dlg(AddressOf dlgShowPicture))
                    strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
                    Me.Invoke(wl)

                    ' Cutting the suffix and stepping x back one lets Next land on the same number
                    ' again, so the newly inserted disc is checked for that folder: x = 2 missing
                    ' becomes 1, and Next makes it 2.
                    strRestoreSubDirectory = strRestoreSubDirectory.Substring(0, strRestoreSubDirectory.Length - CStr(x).Length)
                    x -= 1
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' A thread abort, or a database error with exactly this message text, is reported as a
            ' user abort; matching on the message means any other wording falls to the generic
            ' branch.
            If TypeOf (ex) Is System.Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR15"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Me.Invoke(wl)
            ElseIf TypeOf ex Is IOException Then
                XtraMessageBox.Show(Message("BR16"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore failed due to errors."
                Me.Invoke(wl)
            Else
                strLabelMessage = "Restore failed due to errors."
                Me.Invoke(wl)
            End If

            ' Puts the data back to its state before the restore started.
            If blnCreateSafePoint Then
                RestoreSafePoint()
            End If
            Me.Invoke(hp)
            Me.Invoke(cbc)
            blnRestoreFailed = True
            Exit Sub
        Finally
            ' Success only: the safe point is no longer needed, the disc is ejected and completion
            ' is shown.
            If Not blnRestoreFailed Then
                If blnCreateSafePoint = True Then
                    DeleteSafePoint()
                End If

                MCDBurner.EjectMedium()
                strLabelMessage = "Restore completed successfully."
                Me.Invoke(wl)
                Me.Invoke(hp)
                Me.Invoke(cbc)
            End If
            ' Runs on every exit, including the exception and early-return paths.
            RestoreOptimization_StartService()

        End Try

    End Sub


    ''' <summary>
    ''' Selects the burner device by its position in the list, then fills the backup list from that
    ''' drive. When no backups are found or anything throws, the folder list and the three media
    ''' labels are cleared so no earlier selection stays behind. Only error number 57 gets its own
    ''' message.
    ''' </summary>
    Private Sub cmbRestoreDevice_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles cmbRestoreDevice.Closed
        Try
            If cmbRestoreDevice.SelectedIndex = -1 Then Exit Sub
            MCDBurner.SelectDevice(CShort(cmbRestoreDevice.SelectedIndex))
            If LoadRestoreMedia() = False Then
                cmbBackupFolder.Properties.Items.Clear()
                lblMediaFileDescription.Text = ""
                lblMediaFileName.Text = ""
                lblMediaDateTime.Text = ""
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            Select Case Err.Number
                Case 57
                    XtraMessageBox.Show(Me, Message("BR14"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
            cmbBackupFolder.Properties.Items.Clear()
            lblMediaFileDescription.Text = ""
            lblMediaFileName.Text = ""
            lblMediaDateTime.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Lists the top-level folders on the drive that hold DVbackconf.dvf, the same file
    ''' MediaRestore requires, and returns True only when at least one is found. GetDirectories runs
    ''' before the Try, so an unreadable or empty drive throws to the caller, where
    ''' cmbRestoreDevice_Closed clears the display.
    ''' </summary>
    Private Function LoadRestoreMedia() As Boolean
        Dim MainDir, SubDir As System.IO.DirectoryInfo
        Dim Driver As String
        Driver = cmbRestoreDevice.Text.Substring(0, 3).Trim
        MainDir = New DirectoryInfo(Driver)

        Dim Folders() As DirectoryInfo
        Folders = MainDir.GetDirectories()

        Try
            ' The default of False is what the empty-list exit and the Catch path both return.
            LoadRestoreMedia = False
            ' The folder list stays disabled until at least one backup is found.
            cmbBackupFolder.Enabled = False
            cmbBackupFolder.Properties.Items.Clear()

            For Each SubDir In Folders
                If File.Exists(SubDir.FullName & "\DVbackconf.dvf") Then
                    cmbBackupFolder.Properties.Items.Add(SubDir.Name)
                End If
            Next

            If cmbBackupFolder.Properties.Items.Count = 0 Then
                XtraMessageBox.Show(Me, Message("BR29"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            cmbBackupFolder.Enabled = True
            LoadRestoreMedia = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Function

    Private Sub rbtnBackup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnBackup.SelectedIndexChanged
        Try
            If rbtnBackup.SelectedIndex = 0 Then
                ' With a Type argument, GetManifestResourceStream prefixes the name with that
                ' type's namespace, so the images must be embedded under the form's namespace.
                picBackup.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "manual_backup.png"))
                lblBackupDescription.Text = "Use the manual backup option to backup the Document Repository to any local or network drives, CD/DVD media or removable drives."
            Else
                picBackup.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "schedule_backup.png"))
                lblBackupDescription.Text = "Use this option to schedule full or incremental backups that will run automatically on specific times."
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' On failure, ejects the disc, tells a user abort apart from other errors by the burner's
    ''' error text, and stops the progress timer. On success it fills the bar and either starts
    ''' verification, which ends in MCDBurner_OnVerifyDone, or goes straight to AfterCheck.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone1(ByVal sender As System.Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try
            If e.failed Then
                If MCDBurner.ErrorString() = "Aborted by user." Then
                    lblMessage.Text = "Backup aborted by user."
                Else
                    lblMessage.Text = "Burning Failed."
                End If
                MCDBurner.EjectMedium()
                cmdCancel.Text = "&Close"
                picProcessImage.Visible = False
                ' A due time of -1 stops the System.Threading timer from firing again.
                tmrProgress.Change(-1, 500)
                Exit Sub
            End If
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            lblMessage.Text = "Burning completed successfully."

            If cbxVerifyDisk.Checked = True Then
                MCDBurner.VerifyDisc(True, False)
                lblVerifyMessage.Text = "Verifying data..."
            Else
                AfterCheck()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If TypeOf (ex) Is System.Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Backup aborted by user."
                cmdCancel.Text = "&Cancel"
                picProcessImage.Visible = False
            Else
                picProcessImage.Visible = False

            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether more backup pieces remain. While SplitsBurnOnDisk is below splits it ejects
    ''' and asks for another disc; OK loads it, waits until ready and starts MediaBackup on a new
    ''' thread, erasing first only when the erase option is on and the disc is not blank. Cancel
    ''' asks whether to retry; any answer but Yes ends with the abort message. When every piece is
    ''' written it deletes the temp folder, ejects and stops the timer.
    ''' </summary>
    Private Sub AfterCheck()
        Try
            If SplitsBurnOnDisk < splits Then
                MCDBurner.EjectMedium()
                lblMessage.Text = "Backup requires next disk to continue"
                Do
                    If XtraMessageBox.Show(Me, Message("BR31"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        ' Lets the form repaint before the ready-wait loop blocks it.
                        Application.DoEvents()
                        Do
                        Loop Until MCDBurner.TestUnitReady() = True
                        If cbxEraseDisk.Checked = True Then
                            ' A disc whose blocks are all free, or that has no sessions, counts as
                            ' blank, so erasing is skipped.
                            If MCDBurner.TotalBlocksOnDisc() = MCDBurner.FreeBlocksOnDisc() Or MCDBurner.SessionsOnDisc() = 0 Then
                                thread = New Thread(AddressOf MediaBackup)
                                thread.Start()
                                Exit Sub
                            Else
                                ' No thread is started here; MCDBurner_OnEraseDone1 starts
                                ' MediaBackup when the burner reports the erase finished.
                                EraseMedia()
                                Exit Sub
                            End If
                        Else
                            thread = New Thread(AddressOf MediaBackup)
                            thread.Start()
                            Exit Sub
                        End If
                    End If
                Loop Until XtraMessageBox.Show(Me, Message("BR27"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes
                lblMessage.Text = "Backup aborted by user."
            Else
                If Directory.Exists(TmpDir) = True Then
                    DeleteFolder(TmpDir)
                End If
                cmdCancel.Text = "&Close"
                picProcessImage.Visible = False

                MCDBurner.EjectMedium()
                lblMessage.Text = "Burning completed successfully."
                tmrProgress.Change(-1, 500)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' A failed verification ejects the disc and stops the timer; a passed one fills the bar and
    ''' continues through AfterCheck, the same path as an unverified write.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As System.Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            If e.failed Then
                picProcessImage.Visible = False
                lblVerifyMessage.Text = "Verification Failed."
                MCDBurner.EjectMedium()
                cmdCancel.Text = "&Close"
                tmrProgress.Change(-1, 500)
                Exit Sub
            End If
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            lblVerifyMessage.Text = "Verification completed successfully."
            AfterCheck()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    Private Sub MCDBurner_OnEraseDone1(ByVal sender As System.Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnEraseDoneEvent) Handles MCDBurner.OnEraseDone
        Try
            ' The split size is set from the space freed by the erase, at 2048 bytes per block
            ' less 5,242,880 bytes kept free: 2,295,104 free blocks give 4,700,372,992 - 5,242,880
            ' = 4,695,130,112 bytes.
            splitSize = (MCDBurner.FreeBlocksOnDisc * 2048L) - 5242880L
            thread = New Thread(AddressOf MediaBackup)
            thread.Start()
            ' Cancel is re-enabled only once the backup thread is running.
            cmdCancel.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If TypeOf (ex) Is System.Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Backup aborted by user."
                cmdCancel.Text = "&Cancel"
                picProcessImage.Visible = False
            Else
                picProcessImage.Visible = False
            End If
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Timer callback (it takes a state object) that does not touch controls itself: in state 1 it
    ''' copies BlocksWritten into editvalue, which dlgUpdateProgressbar writes into the bar, and it
    ''' invokes only while blocks divided by the maximum rounds below 100 (50,000 blocks against
    ''' 1,000 gives 50). State 9 invokes without refreshing editvalue.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = 1 Then
                editvalue = MCDBurner.BlocksWritten
                If Math.Round(editvalue / pBarProgress.Properties.Maximum) < 100 Then
                    Me.Invoke(up)
                End If
            ElseIf MCDBurner.CtlState = 9 Then
                Me.Invoke(up)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the full-backup scheduled task after a Yes/No prompt, where only No cancels, and
    ''' resets the schedule list to the single "&lt;Not Created&gt;" entry so the form shows that no
    ''' task exists.
    ''' </summary>
    Private Sub cmdDeleteFullBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFullBackup.Click

        Try
            Dim Result As DialogResult
            Result = XtraMessageBox.Show(Message("BR18"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Result = System.Windows.Forms.DialogResult.No Then Exit Sub
            Dim results As ScheduledTasks = New ScheduledTasks
            results.DeleteTask("ZenvaVan Full Backup")
            cmbFullBackupSchedule.Properties.Items.Clear()
            cmbFullBackupSchedule.Properties.Items.Add("<Not Created>")
            cmbFullBackupSchedule.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as the full-backup delete, for the incremental task and its list.
    ''' </summary>
    Private Sub cmdDeleteIncrementalBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteIncrementalBackup.Click
        Try
            Dim Result As DialogResult
            Result = XtraMessageBox.Show(Message("BR18"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Result = System.Windows.Forms.DialogResult.No Then Exit Sub
            Dim results As ScheduledTasks = New ScheduledTasks
            results.DeleteTask("ZenvaVan Incremental Backup")
            cmbIncrementalBackupSchedule.Properties.Items.Clear()
            cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Created>")
            cmbIncrementalBackupSchedule.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub


    Private Sub cbxEraseDisk_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxEraseDisk.CheckStateChanged
        Try
            ' Next follows the checkbox only while the media label reads "Media not writable", so
            ' such a disc can go on only with erasing chosen.
            If cbxEraseDisk.Checked = True Then
                cmbEraseType.Enabled = True
                If lblMedia.Text = "Media not writable" Then
                    cmdNext.Enabled = True
                End If
            Else
                cmbEraseType.Enabled = False
                If lblMedia.Text = "Media not writable" Then
                    cmdNext.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the device list for the chosen disc type. Choice 0 lists every burner and selects
    ''' the first; otherwise only names containing "DVD" (case-insensitive) are listed, and the
    ''' first match is selected by its real burner number. With no DVD device, SelectDevice gets -1.
    ''' </summary>
    Private Sub rbtnDiskType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDiskType.SelectedIndexChanged
        Try
            ' Set while the list is rebuilt so cmbBackupDevice_SelectedIndexChanged does not also
            ' select a device from the list position.
            blnMediaChanged = True
            cmbBackupDevice.Properties.Items.Clear()
            cmbSpeed.Properties.Items.Clear()
            If rbtnDiskType.SelectedIndex = 0 Then
                For i As Short = 0 To MCDBurner.DeviceCount - 1
                    ' Only the text after the first comma is shown; without a comma IndexOf gives
                    ' -1 and the whole name is kept.
                    cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                Next
                If MCDBurner.DeviceCount > 0 Then
                    MCDBurner.SelectDevice(CShort(0))
                    cmbBackupDevice.SelectedIndex = 0
                End If
            Else
                Dim DeviceNo As Short = -1
                For x As Short = 0 To MCDBurner.DeviceCount - 1
                    If InStr(MCDBurner.DeviceName(x), "DVD", CompareMethod.Text) > 0 Then
                        cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(x).Substring(MCDBurner.DeviceName(x).IndexOf(",") + 1))
                        If DeviceNo = -1 Then
                            DeviceNo = x
                        End If
                    End If
                Next

                If DeviceNo <> -1 Then
                    MCDBurner.SelectDevice(DeviceNo)
                    cmbBackupDevice.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(DeviceNo)
                End If
            End If
            blnMediaChanged = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub cmbBackupDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBackupDevice.SelectedIndexChanged
        Try
            cmbSpeed.Properties.Items.Clear()
            ' The list position is passed directly as the burner device number, and nothing is
            ' selected while the list is being rebuilt.
            If cmbBackupDevice.SelectedIndex >= 0 And blnMediaChanged = False Then
                MCDBurner.SelectDevice(CShort(cmbBackupDevice.SelectedIndex))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Same polling as tmrProgress_Tick but writes the bar itself, so it must run on the form's
    ''' thread: in state 1 it shows BlocksWritten under the same rounding check, and in state 9 it
    ''' shows VerifyProgress. Update forces an immediate repaint.
    ''' </summary>
    Private Sub DisplayProgress()
        Try
            If MCDBurner.CtlState = 1 Then
                ak = MCDBurner.BlocksWritten
                If Math.Round(ak / pBarProgress.Properties.Maximum) < 100 Then
                    pBarProgress.EditValue = ak
                    pBarProgress.Update()
                End If

            ElseIf MCDBurner.CtlState = 9 Then
                pBarProgress.EditValue = MCDBurner.VerifyProgress
                pBarProgress.Update()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the cached status, stops the service only when running, then polls every 100 ms
    ''' until it reports Stopped. An error about being unable to open the service gets advice on
    ''' running with administrator rights and is rethrown so the caller stops; other errors are only
    ''' logged.
    ''' </summary>
    Private Sub stop_indexing()
        Try
            docsIndexer.Refresh()
            If (docsIndexer.Status = System.ServiceProcess.ServiceControllerStatus.Running) Then
                docsIndexer.Stop()
                While docsIndexer.Status <> System.ServiceProcess.ServiceControllerStatus.Stopped
                    System.Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                XtraMessageBox.Show("Your UAC control is preventing Melranex from performing this operation. To perform this operation, exit the current instance from the File > Exit menu " & vbNewLine & "and then restart Melranex by right-clicking on Melranex icon on the Desktop (or in start menu)  and selecting  'Run as Administrator' from the pop up menu.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Throw ex
            End If
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Starts the service only from Stopped, leaving any other state alone, then polls every 100 ms
    ''' until Running. Errors are logged and never rethrown.
    ''' </summary>
    Private Sub start_indexing()
        Try
            docsIndexer.Refresh()
            If docsIndexer.Status = System.ServiceProcess.ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                While (docsIndexer.Status <> ServiceControllerStatus.Running)
                    System.Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub


    Private Sub dlgWriteLabel()
        Try
            ' Shows whatever the caller last stored in strLabelMessage, so the field must be set
            ' before the Invoke.
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub dlgChangeButtonCaption()
        Try
            ' Turns Cancel into an enabled Close button once the operation is over.
            cmdCancel.Text = "&Close"
            cmdCancel.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub dlgHidePicture()
        Try
            picProcessImage.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub dlgShowPicture()
        Try
            picProcessImage.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            ' The progress code writes BlocksWritten against this maximum, so the bar is scaled to
            ' the burner's ImageSize.
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize()
            pBarProgress.EditValue = 0
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub dlgUpdateProgressbar()
        Try
            ' Copies the value tmrProgress_Tick last stored in editvalue.
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

End Class
End Namespace
