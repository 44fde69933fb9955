' Backs up the document tree, its "Idx Data" index folder and the Firebird database, either to a
' local or network folder or to a staging area for disc media, and checks the user's input and
' free space first. CheckData validates names and locations for the selected tab, and
' chkDriveSpace compares free space with backupsize; for media backups it also picks a staging
' folder in TmpDir. MediaCheck and SetBurnSpeed read the burner control's state to set the status
' label, the erase controls and the speed list. BackUpDocs walks the document tree recursively and
' zips each file, BackUpIndex zips the index files while indexing is paused, and BackUpDB runs a
' Firebird backup to DVPro.gbk. These share strBackupSubDirectory as the destination root and
' filesize as a running byte count; in a media backup, that count splits the output into numbered
' subdirectories once it passes splitSize.
Imports Microsoft.VisualBasic
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports DevelopDotNet.Compression
Imports System.Configuration
Imports FirebirdSql.Data.Services

Namespace DranoLia
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables Decalaration"

    ''' <summary>
    ''' Drive roots compared with the first two characters of a chosen backup folder in
    ''' cmdBrowse_Click; a match rejects the folder.
    ''' </summary>
    Private rmDrives As ArrayList
    ''' <summary>
    ''' Cut-off for incremental local backups: only files created or written at or after it are
    ''' copied, and the value Nothing makes BackUpDocs copy every file, as a full backup does.
    ''' </summary>
    Private dtLastBackupRun As Date
    ''' <summary>
    ''' Set only by chkDriveSpace for media backups: a temp path or local disk root with the text of
    ''' Rnd() appended, so each run gets a new folder name.
    ''' </summary>
    Private TmpDir As String
    ''' <summary>
    ''' Byte limit for one split of a media backup; BackUpDocs opens a new numbered subdirectory
    ''' once filesize passes it.
    ''' </summary>
    Private splitSize As Long
    ''' <summary>
    ''' Split counter; BackUpDocs derives the subdirectory suffix from splits - 1.
    ''' </summary>
    Private splits As Short
    ''' <summary>
    ''' Destination root of the current backup. BackUpDocs rewrites its trailing suffix on each
    ''' split, so BackUpIndex and BackUpDB write under whatever value it holds when they run.
    ''' </summary>
    Private strBackupSubDirectory As String
    ''' <summary>
    ''' Characters a backup name may not contain; CheckData rejects names holding any of them.
    ''' </summary>
    Private restrictedChars() As Char
    ''' <summary>
    ''' Two-element holder set per file by BackUpDocs and once by BackUpDB. Assigning its elements
    ''' directly requires the array to already exist with at least two slots.
    ''' </summary>
    Private strPath() As String
    ''' <summary>
    ''' Running byte total shared by BackUpDocs, BackUpIndex and BackUpDB; only BackUpDocs compares
    ''' it with splitSize and resets it.
    ''' </summary>
    Private filesize As Long

#End Region

    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
    Friend WithEvents tcBackupRestore As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents txtBackupLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rbtnFullIncremental As DevExpress.XtraEditors.RadioGroup
    ''' <summary>
    ''' Index 0 is treated as CD and any other index as DVD, both in MediaCheck and in the oversize
    ''' message of BackUpDocs.
    ''' </summary>
    Friend WithEvents rbtnDiskType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblMedia As System.Windows.Forms.Label
    Friend WithEvents cmbEraseType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxEraseDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBackupDevice As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtMediaBackupFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLocalBackupFileName As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Compared with Backup_Type.localbackup; any other index means a media backup.
    ''' </summary>
    Friend WithEvents rbtnBackupType As DevExpress.XtraEditors.RadioGroup

    ''' <summary>
    ''' Returns True only when the device is a burner, the unit is ready, the disc is writable and
    ''' the disc matches the chosen CD or DVD type. Paths without a Return, such as no device
    ''' listed, a non-writable disc or an exception, end with the default False.
    ''' </summary>
    Private Function MediaCheck() As Boolean

        Try

            If cmbBackupDevice.Properties.Items.Count = 0 Then
                lblMedia.Text = "Device not available"
                lblMedia.ForeColor = Color.Red
            End If

            If cmbBackupDevice.Properties.Items.Count <> 0 Then

                If MCDBurner.DeviceIsBurner() Then

                    If MCDBurner.TestUnitReady() Then
                        If MCDBurner.Writable() = False Then
                            If rbtnDiskType.SelectedIndex = 0 Then
                                ' A DiscIs value up to 4 counts as CD media and any value above 4
                                ' as DVD media; the empty Then branches let a match fall through
                                ' to the code after the type test.
                                If MCDBurner.DiscIs() <= 4 Then
                                Else
                                    lblMedia.Text = "Media is not CD"
                                    lblMedia.ForeColor = Color.Red
                                    Return False
                                End If
                            Else
                                If MCDBurner.DiscIs() > 4 Then
                                Else
                                    lblMedia.Text = "Media is not DVD"
                                    lblMedia.ForeColor = Color.Red
                                    Return False
                                End If
                            End If
                            ' No Return follows in this branch, so the function ends with False
                            ' even after the speed list and erase controls have been set.
                            lblMedia.Text = "Media not writable"
                            lblMedia.ForeColor = Color.Red
                            SetBurnSpeed()
                            ' The erase checkbox is only enabled when the unwritable disc can be
                            ' erased; otherwise it is cleared and locked together with the erase
                            ' type.
                            If MCDBurner.Erasable Then
                                cbxEraseDisk.Enabled = True
                            Else
                                cbxEraseDisk.Checked = False
                                cbxEraseDisk.Enabled = False
                                cmbEraseType.Enabled = False
                            End If
                        Else
                            If MCDBurner.Erasable Then
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    If MCDBurner.DiscIs() <= 4 Then
                                    Else
                                        lblMedia.Text = "Media is not CD"
                                        lblMedia.ForeColor = Color.Red
                                        Return False
                                    End If
                                Else
                                    If MCDBurner.DiscIs() > 4 Then
                                    Else
                                        lblMedia.Text = "Media is not DVD"
                                        lblMedia.ForeColor = Color.Red
                                        Return False
                                    End If
                                End If
                                ' Writable and erasable: the disc is ready, and erasing stays
                                ' available as an option.
                                lblMedia.Text = "Ready to write"
                                lblMedia.ForeColor = Color.Green
                                SetBurnSpeed()
                                cbxEraseDisk.Enabled = True
                                Return True
                            Else
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    If MCDBurner.DiscIs() <= 4 Then
                                    Else
                                        lblMedia.Text = "Media is not CD"
                                        lblMedia.ForeColor = Color.Red
                                        Return False
                                    End If
                                Else
                                    If MCDBurner.DiscIs() > 4 Then
                                    Else
                                        lblMedia.Text = "Media is not DVD"
                                        lblMedia.ForeColor = Color.Red
                                        Return False
                                    End If
                                End If
                                ' Writable but not erasable: the erase option is cleared and
                                ' disabled so a burn cannot ask for an erase.
                                lblMedia.Text = "Ready to write"
                                lblMedia.ForeColor = Color.Green
                                SetBurnSpeed()
                                cbxEraseDisk.Checked = False
                                cbxEraseDisk.Enabled = False
                                cmbEraseType.Enabled = False
                                Return True
                            End If
                        End If
                    Else
                        ' Emptying the speed list lets SetBurnSpeed fill it again when a disc is
                        ' found, because SetBurnSpeed does nothing while the list has entries.
                        cmbSpeed.Properties.Items.Clear()
                        cmbSpeed.Text = ""
                        lblMedia.Text = "Media not inserted"
                        lblMedia.ForeColor = Color.Red
                        cbxEraseDisk.Enabled = True
                        Return False
                    End If
                Else
                    cmbSpeed.Properties.Items.Clear()
                    cmbSpeed.Text = ""
                    lblMedia.Text = "Device is not a burner"
                    lblMedia.ForeColor = Color.Red
                    cbxEraseDisk.Enabled = False
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged and shown only when Show_Error is set, and the function then
            ' returns False.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fills cmbSpeed by setting each candidate speed on the device and reading back WriteSpeed. It
    ''' returns at once if the list already has entries, so the list reflects the first disc seen
    ''' until MediaCheck clears it.
    ''' </summary>
    Private Sub SetBurnSpeed()
        Try
            If cmbSpeed.Properties.Items.Count > 0 Then Exit Sub
            Dim maxBurnSpeed As Short
            Dim stepBurnSpeed As Short
            Dim disktype As Short = MCDBurner.DiscIs()
            ' DiscIs above 4 shows speeds in steps of 8, and values up to 4 in steps of 1.
            If disktype > 4 Then
                stepBurnSpeed = 8
            Else
                stepBurnSpeed = 1
            End If
            cmbSpeed.Properties.Items.Clear()
            ' Number of candidate speeds: a MaxWriteSpeed of 1765 gives Round(1765 / 176.46) =
            ' Round(10.002) = 10, so k runs from 1 to 10.
            Dim DevSpeed As Double = Math.Round(MCDBurner.MaxWriteSpeed() / 176.46)
            Dim lastSpeed As String = Nothing
            For k As Short = 1 To DevSpeed Step 1

                ' Setting the device speed is a side effect that stays in place: after the loop,
                ' the drive is left at the last k tried.
                MCDBurner.SetDeviceSpeed(Math.Round(k * 176.46), Math.Round(k * 176.46))
                maxBurnSpeed = MCDBurner.WriteSpeed()
                ' Worked example: a WriteSpeed of 1412 gives Round(1412 / 176.46) = 8. On DVD
                ' media that is divided by 8 to give "1x (150 KB/s)"; on CD media the same reading
                ' gives "8x (1200 KB/s)".
                Dim strSpeed As String = Math.Round(Math.Round(maxBurnSpeed / 176.46) / stepBurnSpeed) & _
                "x (" & Math.Round(Math.Round(maxBurnSpeed / 176.46) / stepBurnSpeed) * 150 & " KB/s)"
                ' Only a repeat of the immediately preceding text is skipped, so a reading that
                ' drops back to an earlier speed is listed again.
                If Not strSpeed = lastSpeed Then
                    cmbSpeed.Properties.Items.Add(strSpeed)
                    lastSpeed = strSpeed
                End If
            Next
            cmbSpeed.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub BackUpDocs(ByVal dirName As String)
        Dim info As DirectoryInfo
        Dim dirs() As DirectoryInfo
        Dim files() As FileInfo
        Dim i As Short
        Try
            info = New DirectoryInfo(dirName)
            ' The relative part is found by cutting off everything up to the last separator of
            ' strDocsLocation. For "D:\DV\Docs" that separator is at index 5, so 6 characters are
            ' removed and "D:\DV\Docs\2020" becomes "Docs\2020".
            Directory.CreateDirectory(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1))
            dirs = info.GetDirectories()
            files = info.GetFiles()
            Dim zip As ZipArchive
            If rbtnBackupType.SelectedIndex = Backup_Type.localbackup Then
                For i = 0 To files.Length - 1
                    ' Checks again that the file exists, so files removed after the folder was
                    ' listed are skipped.
                    If File.Exists(files(i).FullName) Then
                        ' Files under "<docs>\Docs\" get their path through GetPath on the bare
                        ' file name; element 1 of the Split on ">" needs that result to contain a
                        ' ">".
                        If files(i).FullName.StartsWith(strDocsLocation & "\Docs\") Then
                            strPath = GetPath(Path.GetFileNameWithoutExtension(files(i).FullName), "N").Split(">"c)
                            strPath(1) = strDocsLocation & "Docs\" & strPath(1)
                        Else
                            strPath(0) = ""
                            strPath(1) = files(i).FullName
                        End If
                        ' A full backup, or a run with no recorded last backup, copies each file;
                        ' otherwise only files whose creation or last write time is at or after
                        ' dtLastBackupRun are copied. FileMode.Create overwrites a zip of the same
                        ' name.
                        If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup OrElse dtLastBackupRun = Nothing Then
                            zip = New ZipArchive(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip", System.IO.FileMode.Create)
                            zip.Add(files(i).FullName, False)
                            zip.Close()
                        ElseIf files(i).CreationTime >= dtLastBackupRun OrElse files(i).LastWriteTime >= dtLastBackupRun Then
                            zip = New ZipArchive(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip", System.IO.FileMode.Create)
                            zip.Add(files(i).FullName, False)
                            zip.Close()
                        End If
                    End If
                Next

            Else
                ' Media branch: every file is zipped, and the running total is checked after each
                ' one.
                For i = 0 To files.Length - 1
                    If File.Exists(files(i).FullName) Then
                        If files(i).FullName.StartsWith(strDocsLocation & "\Docs\") Then
                            strPath = GetPath(Path.GetFileNameWithoutExtension(files(i).FullName), "N").Split(">"c)
                            strPath(1) = strDocsLocation & "Docs\" & strPath(1)
                        Else
                            strPath(0) = ""
                            strPath(1) = files(i).FullName
                        End If

                        zip = New ZipArchive(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip", System.IO.FileMode.Create)
                        zip.Add(files(i).FullName, False)
                        zip.Close()
                        ' The size of the compressed zip, not the source file, is added to the
                        ' running total.
                        filesize += FileLen(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip")
                        If filesize > splitSize Then
                            ' A single zip larger than splitSize cannot fit in any split. The user
                            ' gets a CD or DVD message, and the exception aborts the whole walk
                            ' through the rethrow at each recursion level.
                            If FileLen(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip") > splitSize Then
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    XtraMessageBox.Show(Message("A229"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    XtraMessageBox.Show(Message("A230"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                Throw New Exception("File Size Exception")
                            End If
                            ' Otherwise the zip is deleted and the root gets a new suffix. With
                            ' "F:\Bk", splits reaching 2 gives "F:\Bk1", and splits reaching 3
                            ' replaces the last character to give "F:\Bk2".
                            File.Delete(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip")
                            splits += 1
                            If splits > 2 Then
                                strBackupSubDirectory = strBackupSubDirectory.Substring(0, strBackupSubDirectory.Length - 1) & CStr(splits - 1)
                            Else
                                strBackupSubDirectory = strBackupSubDirectory & CStr(splits - 1)
                            End If
                            ' Recreates the current relative folder inside the new split before
                            ' the file is written there.
                            Directory.CreateDirectory(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1))
                            filesize = 0
                            ' Resetting filesize and stepping i back makes the For loop retry the
                            ' same file, which is then zipped into the new split as its first
                            ' counted bytes.
                            i -= 1
                        End If
                    End If
                Next
            End If

            ' Subfolders are handled after the files and share filesize, splits and
            ' strBackupSubDirectory, so a split made deep in the tree also applies to every folder
            ' processed after it.
            For i = 0 To dirs.Length - 1
                If Directory.Exists(dirs(i).FullName) Then
                    BackUpDocs(dirs(i).FullName)
                End If
            Next
        Catch ex As Exception
            ' The exception is logged at each level it passes through and then rethrown, so one
            ' failure stops the whole backup walk.
            WriteLog(ex.ToString)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Zips each file of the "Idx Data" folder beside the docs folder into "&lt;root&gt;\Idx Data".
    ''' Indexing is stopped first and restarted in Finally, so it resumes even when zipping fails.
    ''' </summary>
    Private Sub BackUpIndex()

        Try

            stop_indexing()
            Dim dirInfo As New IO.DirectoryInfo(IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            Directory.CreateDirectory(strBackupSubDirectory & "\Idx Data")
            Dim files As IO.FileInfo() = dirInfo.GetFiles()
            Dim i As Short
            For i = 0 To files.Length - 1
                ' FileMode.CreateNew throws if the zip already exists, so the method will not
                ' overwrite an earlier copy in the same destination.
                Dim zip As New ZipArchive(strBackupSubDirectory & "\Idx Data\" & files(i).Name & ".zip", IO.FileMode.CreateNew)
                zip.Add(files(i).FullName)
                zip.Close()
                ' Adds the uncompressed file length, not the zip size, and makes no split check.
                filesize += files(i).Length
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        Finally
            start_indexing()
        End Try

    End Sub
    ''' <summary>
    ''' Runs a Firebird backup of the database named in connectionString into DVPro.gbk in
    ''' strBackupSubDirectory. The size of Tab\DVPro.FDB beside the docs folder is passed as the
    ''' backup file size.
    ''' </summary>
    Private Sub BackUpDB()
        Dim DeviceInfo As Object
        Dim bkp As New FirebirdSql.Data.Services.FbBackup
        Try
            strPath(0) = ""
            strPath(1) = strBackupSubDirectory
            Directory.CreateDirectory(strBackupSubDirectory)
            If Not txtBackupLocation.Text.StartsWith("\\") Then
                ' The first two characters, such as "D:", serve as the WMI device id of the
                ' destination drive.
                Dim sDriveRoot As String = txtBackupLocation.Text.Substring(0, 2)
                Try
                    DeviceInfo = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & sDriveRoot & "'")
                    DeviceInfo.Get()
                Catch ex As Exception
                    ' Without WMI (not to be had under Mono) the drive type is unknown: the backup
                    ' goes through the temp folder, as for a network drive.
                    WriteLog(ex.ToString)
                    DeviceInfo = Nothing
                End Try
            End If
            With bkp
                .ConnectionString = connectionString
                .Verbose = True
                .Options = FirebirdSql.Data.Services.FbBackupFlags.IgnoreLimbo
            End With
            ' The UNC test comes first, so for "\\" paths the unassigned DeviceInfo is never read.
            ' UNC paths, a failed WMI lookup and DriveType 4 (a network drive in
            ' Win32_LogicalDisk) all write the backup to the temp folder and then copy it to the
            ' destination.
            If txtBackupLocation.Text.StartsWith("\\") OrElse DeviceInfo Is Nothing OrElse DeviceInfo("DriveType").ToString() = 4 Then
                bkp.BackupFiles.Add(New FbBackupFile((IO.Path.GetTempPath() & "\DVPro.gbk").Replace("\", Path.DirectorySeparatorChar), FileLen(Path.GetDirectoryName(strDocsLocation) & "\Tab\DVPro.FDB")))
                bkp.Execute()
                ' The temp route does not add the backup's size to filesize.
                File.Copy(IO.Path.GetTempPath() & "DVPro.gbk", strBackupSubDirectory & "\DVPro.gbk")
                Application.DoEvents()
                Try
                    ' A failure to delete the temp copy is ignored, because the backup has already
                    ' been copied to the destination.
                    File.Delete(IO.Path.GetTempPath() & "DVPro.gbk")
                Catch ex As Exception

                End Try
            Else
                bkp.BackupFiles.Add(New FbBackupFile(strBackupSubDirectory & "\DVPro.gbk", FileLen(Path.GetDirectoryName(strDocsLocation) & "\Tab\DVPro.FDB")))
                bkp.Execute()
                filesize += FileLen(strBackupSubDirectory & "\DVPro.gbk")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' For a full backup, the user picks a destination folder. For an incremental backup, the user
    ''' picks an existing .dvf file, and the folder holding it gives both the backup name and the
    ''' backup location.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim objFolderBrowser As New FolderBrowserDialog
        Dim ofdBackupConfig As New OpenFileDialog
        Try
            If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then

                objFolderBrowser.ShowNewFolderButton = True
                objFolderBrowser.Description = "Select a location:"

                objFolderBrowser.ShowDialog()
                ' Cancelling leaves SelectedPath empty, so the current location is kept.
                If objFolderBrowser.SelectedPath.Length <> 0 Then
                    For ix As Short = 0 To rmDrives.Count - 1
                        ' Drives are matched by their first two characters, such as "E:" from
                        ' "E:\Backups". A match shows a message and keeps the old location.
                        If objFolderBrowser.SelectedPath.Substring(0, 2) = rmDrives(ix) Then
                            XtraMessageBox.Show(Me, Message("BR1") + vbCrLf + Message("BR2"), strDVTitle)
                            Exit Sub

                        End If

                    Next
                    txtBackupLocation.Text = objFolderBrowser.SelectedPath
                End If
            Else
                ofdBackupConfig.Filter = "DV backup config file  (*.dvf) |*.dvf"
                ofdBackupConfig.Title = "Select melranex backup configuration file"
                ofdBackupConfig.Multiselect = False
                ofdBackupConfig.CheckFileExists = True
                ofdBackupConfig.CheckPathExists = True
                ofdBackupConfig.ShowDialog(Me)
                If ofdBackupConfig.FileName.Length = 0 Then
                    Exit Sub
                Else
                    ' For "E:\Backups\Weekly\a.dvf", the folder is "E:\Backups\Weekly", so the
                    ' name becomes "Weekly" and the location "E:\Backups". CheckData later
                    ' rebuilds "E:\Backups\Weekly" from these two values.
                    txtLocalBackupFileName.Text = Path.GetDirectoryName(ofdBackupConfig.FileName).Substring(Path.GetDirectoryName(ofdBackupConfig.FileName).LastIndexOf("\") + 1)
                    txtBackupLocation.Text = Path.GetDirectoryName(ofdBackupConfig.FileName).Substring(0, Path.GetDirectoryName(ofdBackupConfig.FileName).LastIndexOf("\"))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for tab 1 when every check passes; tab 2 and any other tab return False.
    ''' Each failed check shows a message and exits with False.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim strBackupPath As String
        Dim strRestorePath As String
        Try
            CheckData = False
            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 1 'Backup - local / network selected
                    If rbtnBackupType.SelectedIndex = Backup_Type.localbackup Then 'Backup Type = 0-Local Backup, 1-Media Backup
                        If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then
                            If Trim(txtLocalBackupFileName.Text) = "" Then
                                XtraMessageBox.Show(Me, Message("BR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        ElseIf Trim(txtLocalBackupFileName.Text) = "" Then
                            XtraMessageBox.Show(Me, Message("BR34"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        If txtLocalBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                            ' The message lists the characters literally, whatever restrictedChars
                            ' holds.
                            XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("BR11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        If Trim(txtBackupLocation.Text) = "" Then
                            XtraMessageBox.Show(Me, Message("BR4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        strBackupPath = txtBackupLocation.Text & "\" & txtLocalBackupFileName.Text

                        ' A full backup must create a new folder, so an existing one is rejected;
                        ' an incremental backup may reuse it.
                        If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then
                            If Directory.Exists(strBackupPath) Then
                                XtraMessageBox.Show(Me, Message("BR5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        End If
                    Else
                        'Media Backup
                        If Trim(txtMediaBackupFileName.Text) = "" Then
                            XtraMessageBox.Show(Me, Message("BR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        If txtMediaBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                            XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("BR11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        If cmbBackupDevice.Properties.Items.Count = 0 Then
                            XtraMessageBox.Show(Me, Message("BR6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        ElseIf MCDBurner.TestUnitReady() = False Then
                            XtraMessageBox.Show(Me, Message("BR7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        Else
                            ' The media path is the trimmed first three characters of the device
                            ' entry followed by the name. An entry starting with "E:\" and the
                            ' name "Bk" gives "E:\Bk".
                            strRestorePath = cmbBackupDevice.Text.Substring(0, 3).Trim() & txtMediaBackupFileName.Text
                        End If
                        If Directory.Exists(strRestorePath) Then
                            XtraMessageBox.Show(Me, Message("BR5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    End If
                    CheckData = True
                    Exit Select
                Case 2 'Restore - local / network selected
                    Exit Select
            End Select
        Catch ex As Exception
            ' Any exception is logged and leaves the result False.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Compares the free space of a drive with backupsize. A local backup checks the destination
    ''' drive; a media backup looks for a staging drive, trying the temp drive first and then other
    ''' local disks, and records the choice in TmpDir.
    ''' </summary>
    Public Function chkDriveSpace(ByVal LocalBackup As Boolean) As Boolean
        Dim DeviceInfo As Object
        Dim sDriveRoot As String
        Try
            If LocalBackup = True Then
                ' Network paths are not measured and always pass the check.
                If txtBackupLocation.Text.StartsWith("\\") Then
                    Return True
                End If
                sDriveRoot = txtBackupLocation.Text.Substring(0, 2)
                Try
                    DeviceInfo = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & sDriveRoot & "'")
                    DeviceInfo.Get()
                Catch ex As Exception
                    ' Without WMI (not to be had under Mono) the free space is unknown: the check is skipped.
                    WriteLog(ex.ToString)
                    Return True
                End Try
                ' FreeSpace is read as an unsigned value and then converted to Long; the drive
                ' must have strictly more free space than backupsize.
                If CLng(CULng(DeviceInfo("FreeSpace")).ToString) > backupsize() Then
                    Return True
                Else
                    Return False
                End If
            Else
                Dim sDrives() As String, drive As Integer
                sDriveRoot = (Path.GetTempPath()).Substring(0, 2)
                sDrives = Directory.GetLogicalDrives
                ' This branch has no inner Try, so a WMI failure reaches the outer handler and the
                ' function returns False.
                DeviceInfo = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & sDriveRoot & "'")
                DeviceInfo.Get()

                If CLng(CULng(DeviceInfo("FreeSpace")).ToString) > backupsize() Then
                    ' The Rnd text is appended directly, giving a path such as
                    ' "...\Temp\0.7055475".
                    TmpDir = Path.GetTempPath() & Rnd()
                    Return True
                End If
                Dim dk As String
                For drive = 0 To sDrives.Length - 1
                    If Not sDrives(drive).Substring(0, 2) = sDriveRoot Then
                        DeviceInfo = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & sDrives(drive).Substring(0, 2) & "'")
                        DeviceInfo.Get()
                        dk = DeviceInfo("DriveType").ToString
                        ' Only drives whose WMI DriveType is 3 (a local disk) are considered; the
                        ' string dk is compared with 3 by numeric conversion.
                        If dk = 3 Then
                            If CLng(CULng(DeviceInfo("FreeSpace")).ToString) > backupsize() Then
                                ' The staging folder is the drive root plus the Rnd text, for
                                ' example "D:\0.533424".
                                TmpDir = sDrives(drive).Substring(0, 2) & "\" & Rnd()
                                Return True
                            End If
                        End If
                    End If
                Next
                ' No local disk had enough free space.
                Return False
            End If
        Catch ex As Exception
            ' An exception returns False, whichever branch it came from.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Sum of the uncompressed sizes of the documents, the index folder and the Tab folder holding
    ''' DVPro.FDB. For "D:\DV\Docs" that is "D:\DV\Docs", "D:\DV\Idx Data" and "D:\DV\Tab".
    ''' </summary>
    Private Function backupsize() As Long
        Try
            ' Each call walks all three folders again, and chkDriveSpace may call it once per
            ' drive it tries. Exceptions rethrown here are caught by the caller's own handler.
            Dim fsize As Long = GetFolderSize(strDocsLocation)
            fsize += GetFolderSize((IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data"))
            fsize += GetFolderSize((IO.Path.GetDirectoryName(strDocsLocation) & "\Tab"))
            Return fsize
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try

    End Function
End Class
End Namespace
