' Restores a chosen backup from the advanced settings form. Picking a full backup fills the
' incremental combo with that backup's subfolders. The Restore button checks that a backup is
' selected and that no scheduled backup process is running, then starts createRestore on a worker
' thread. createRestore runs a full-only restore, or an incremental one that applies the full
' backup and then each increment in date order up to the chosen one. Shared fields carry paths and
' dates between the methods, and exception_flag makes sure only the first failure shows a message.
Imports DevExpress.XtraEditors
Imports System.Security.AccessControl
Imports OpenVault
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports System.Threading
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Timers
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList
Imports System.DirectoryServices.AccountManagement
Imports GalbeRio

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Declaration"

    ''' <summary>
    ''' Index of the chosen full backup, used to look up its folder in dinames when
    ''' finalfullrestorepath is not set.
    ''' </summary>
    Private combo_index As Integer
    Private source_docs As String
    Private source_Db As String
    ''' <summary>
    ''' Date text of the chosen increment with the folder-name prefix removed; restoreincdocs parses
    ''' it in dd-MMM-yyyy HH.mm form.
    ''' </summary>
    Private incdate As String
    ''' <summary>
    ''' Documents folder of the increment being applied, ending in a backslash; restore_all_incdoc
    ''' measures relative paths against its length.
    ''' </summary>
    Private restore_static_path As String
    Private rs As Restore
    ''' <summary>
    ''' Date of the chosen increment; restore_all_db compares it with all_folder_date to decide
    ''' whether the database is left in recovery.
    ''' </summary>
    Private selected_incpath_date As DateTime
    ''' <summary>
    ''' Date of the increment folder being applied, set by restoreincdocs just before it calls
    ''' restore_all_db, so the two must run in that order.
    ''' </summary>
    Private all_folder_date As DateTime

#End Region

#Region "Restore"


    ''' <summary>
    ''' Lists the subfolders of the selected full backup as incremental choices, so that
    ''' createRestore can tell a full-only restore from an incremental one by the item count and
    ''' selection.
    ''' </summary>
    Private Sub ComboBoxEdit1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFullRestoreFile.SelectedIndexChanged
        Try
            If Not checkRestoreData() Then
                Exit Sub
            End If
            Dim subDirectories() As System.IO.DirectoryInfo
            ' With no dinames list, the single folder in finalfullrestorepath is scanned and the
            ' selected index is not used.
            If dinames Is Nothing Then
                Dim dirinfo As New IO.DirectoryInfo(finalfullrestorepath)
                subDirectories = dirinfo.GetDirectories
                For i As Integer = 0 To subDirectories.Length - 1
                    If subDirectories(i).Name = fullFoldername Then
                        cmbIncRestoreFile.Enabled = False
                    Else
                        cmbIncRestoreFile.Properties.Items.Add(subDirectories(i).Name)
                        cmbIncRestoreFile.Enabled = True
                    End If
                Next
            Else

                combo_index = cmbFullRestoreFile.SelectedIndex
                Dim dirinfo As New IO.DirectoryInfo(dinames(combo_index))
                subDirectories = dirinfo.GetDirectories

                For i As Integer = 0 To subDirectories.Length - 1

                    ' Meeting the full-backup folder empties the list and disables it, so any
                    ' increments listed before it are dropped.
                    If subDirectories(i).Name = fullFoldername Then
                        cmbIncRestoreFile.Enabled = False
                        cmbIncRestoreFile.Properties.Items.Clear()
                    Else
                        cmbIncRestoreFile.Properties.Items.Add(subDirectories(i).Name)
                        cmbIncRestoreFile.Enabled = True
                    End If
                Next
            End If
            ' A trailing blank item lets the user choose no increment, which createRestore treats
            ' as a full-only restore.
            If cmbIncRestoreFile.Enabled Then
                cmbIncRestoreFile.Properties.Items.Add("")
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Try
            ' Both flags are reset so an earlier run's process check or error state does not block
            ' or silence this run.
            blnScheduleProcess = False
            exception_flag = False
            If cmbFullRestoreFile.SelectedIndex = -1 Then
                XtraMessageBox.Show(Module_AdvSetting.Message("BR48"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            'to avoid two services run at a time....
            Try
                ' Any running process with the scheduled-backup name is enough to refuse the
                ' restore, so two jobs never touch the same files.
                For Each f As Process In Process.GetProcessesByName("dvScheduleBackup")
                    blnScheduleProcess = True
                    Exit For
                Next
            Catch ex As Exception
            End Try
            If blnScheduleProcess Then
                XtraMessageBox.Show(Module_AdvSetting.Message("BR56"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The restore runs off the UI thread; createRestore marshals the busy indicator back
            ' through Me.Invoke.
            Dim FormThread As New Thread(AddressOf createRestore)
            FormThread.Start()
        Catch Exx As Exception
            Me.Invoke(showpicture, "restore", False)
            WriteLogServer(Exx.ToString)
            If show_error Then
                MessageBox.Show(Exx.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the restore path from the two combos. Every failure branch tries
    ''' createsafepoint(False), and if that also fails it shows the log path and ends the
    ''' application. Each branch then restarts all services and shows the error message, unless a
    ''' message was already shown.
    ''' </summary>
    Private Sub createRestore()
        Try
            Module_AdvSetting.SetThreadSkin()
            showpicture = AddressOf visibility
            Me.Invoke(showpicture, "restore", True)
            Dim dirname As String
            ' No incremental items means the backup has no increments, so only the full restore
            ' runs.
            If cmbIncRestoreFile.Properties.Items.Count = 0 Then
                combo_index = cmbFullRestoreFile.SelectedIndex
                If finalfullrestorepath Is Nothing Then
                    dirname = dinames(combo_index)
                Else
                    dirname = finalfullrestorepath
                End If

                If Not restorefulldocs(dirname) Then
                    ' A False result means the restore stopped partway; if this safepoint call
                    ' fails too, the application cannot continue and ends at once.
                    If Not createsafepoint(False) Then
                        XtraMessageBox.Show(Module_AdvSetting.Message("BR54") & Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\DVPro_log.log", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End
                    End If
                    If Not exception_flag Then
                        Call Module_AdvSetting.Start_Service(Module_AdvSetting.Service.All, True)
                        exception_flag = True
                        XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Me.Invoke(showpicture, "restore", False)
                    Exit Sub
                End If
            Else
                combo_index = cmbFullRestoreFile.SelectedIndex

                ' Increments exist but none is selected, so the full backup is restored alone.
                If cmbIncRestoreFile.SelectedIndex = -1 Then
                    If finalfullrestorepath Is Nothing Then
                        dirname = dinames(combo_index)
                    Else
                        dirname = finalfullrestorepath
                    End If

                    If Not restorefulldocs(dirname) Then
                        If Not createsafepoint(False) Then
                            XtraMessageBox.Show(Module_AdvSetting.Message("BR54") & Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\DVPro_log.log", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End
                        End If
                        If Not exception_flag Then
                            Call Module_AdvSetting.Start_Service(Module_AdvSetting.Service.All, True)
                            exception_flag = True
                            XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Me.Invoke(showpicture, "restore", False)
                        Exit Sub
                    End If
                Else
                    If finalfullrestorepath Is Nothing Then
                        dirname = dinames(combo_index)
                    Else
                        dirname = finalfullrestorepath
                    End If
                    incdate = CType(cmbIncRestoreFile.SelectedItem, String)
                    ' The blank item added by the selection handler lands here and also gives a
                    ' full-only restore.
                    If incdate = "" Then
                        If finalfullrestorepath Is Nothing Then
                            dirname = dinames(combo_index)
                        Else
                            dirname = finalfullrestorepath
                        End If
                        If Not restorefulldocs(dirname) Then
                            If Not createsafepoint(False) Then
                                XtraMessageBox.Show(Module_AdvSetting.Message("BR54") & Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\DVPro_log.log", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End
                            End If
                            If Not exception_flag Then
                                Call Module_AdvSetting.Start_Service(Module_AdvSetting.Service.All, True)
                                exception_flag = True
                                XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Me.Invoke(showpicture, "restore", False)
                            Exit Sub
                        End If
                    Else
                        ' Skips the 16-character prefix and one separator (17 characters), leaving
                        ' only the date text for restoreincdocs to parse.
                        incdate = incdate.Substring("Increment backup".Length + 1)
                        If Not restoreincdocs(dirname) Then
                            If Not createsafepoint(False) Then
                                XtraMessageBox.Show(Module_AdvSetting.Message("BR54") & Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex\DVPro_log.log", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End
                            End If
                            If Not exception_flag Then
                                Call Module_AdvSetting.Start_Service(Module_AdvSetting.Service.All, True)
                                exception_flag = True
                                XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Me.Invoke(showpicture, "restore", False)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' On success, all services are stopped and started again so they pick up the restored
            ' files and database.
            Module_AdvSetting.Stop_Service(Module_AdvSetting.Service.All, False)
            Call Module_AdvSetting.Start_Service(Module_AdvSetting.Service.All, True)
            Me.Invoke(showpicture, "restore", False)
            XtraMessageBox.Show(Module_AdvSetting.Message("BR49"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Try
                ' Every running main application instance is killed and a fresh one is started;
                ' failures here are ignored because End follows regardless.
                For Each f As Process In Process.GetProcessesByName("dvPro")
                    f.Kill()
                    f.Dispose()
                Next
                Process.Start(Application.StartupPath + "\dvPro.exe")
            Catch ex As Exception

            End Try
            End
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            If Not exception_flag Then
                exception_flag = True
                XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Invoke(showpicture, "restore", False)
        End Try
    End Sub
    ''' <summary>
    ''' Performs a full restore in a fixed order: make a safepoint, copy the documents over the live
    ''' folder, restore the database, then delete the safepoint. Returns False on any failure, and
    ''' callers then call createsafepoint(False).
    ''' </summary>
    Private Function restorefulldocs(ByVal dirname As String) As Boolean
        ' Read outside the Try, so a missing registry key or value raises in createRestore's
        ' handler instead of here.
        Dim backuplocation As String = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\" & documentFolderName, String)
        Try
            source_docs = dirname & "\" & fullFoldername & "\" & documentFolderName
            source_Db = dirname & "\" & fullFoldername & "\" & databaseFolderName
            If Not createsafepoint(True) Then
                Return False
            End If
            ' A True result from copyDirectory is treated as a failure, and the restore stops
            ' before the database is touched.
            If Module_AdvSetting.copyDirectory(source_docs, backuplocation) Then
                Return False
            End If
            restorefulldb(dirname)
            deletesafepoint()
            Return True
        Catch ex As Exception
            ' exception_flag stays set after the first message, so errors that restorefulldb
            ' rethrows are not reported twice.
            If Not exception_flag Then
                exception_flag = True
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
                ' This is matched by exception type, so it does not depend on the framework's
                ' language.
                If TypeOf ex Is PathTooLongException Then
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR42"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Restores the database from the full backup's database folder with SMO, replacing any
    ''' existing copy. Errors are logged, reported once, and rethrown so restorefulldocs also
    ''' returns False.
    ''' </summary>
    Private Sub restorefulldb(ByVal path As String)
        Dim sConnection As ServerConnection = Nothing
        Try
            source_Db = path & "\" & fullFoldername & "\" & databaseFolderName
            Dim di As New IO.DirectoryInfo(source_Db)
            Dim aryFi As IO.FileInfo() = di.GetFiles
            srvconnection()
            Dim sConnect As New SqlConnection("Data Source=" & sqlInstanceName & ";Integrated Security=True")
            sConnection = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(sConnect.ConnectionString))
            Dim sserver As New Server(sConnection)
            rs = New Restore
            rs.NoRecovery = False
            Dim rd As New BackupDeviceItem
            ' Only the first file in the database folder is used; an empty folder raises an index
            ' error that the Catch handles.
            rd = New BackupDeviceItem(aryFi(0).FullName, DeviceType.File)
            rs.Devices.Add(rd)
            rs.Database = dbName
            ' The data and log files are moved under the documents location's DB folder, whatever
            ' paths the backup recorded.
            rs.RelocateFiles.Add(New RelocateFile(dbName, strDocsLocation & "\DB\" & dbName & ".mdf"))
            rs.RelocateFiles.Add(New RelocateFile(dbName & "_log", strDocsLocation & "\DB\" & dbName & "_log.ldf"))
            ' ReplaceDatabase overwrites an existing database of the same name, and NoRecovery
            ' False leaves it online after this single step.
            rs.ReplaceDatabase = True
            rs.SqlRestore(sserver)
            rs.Devices.Remove(rd)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            If Not exception_flag Then
                exception_flag = True
                XtraMessageBox.Show(Module_AdvSetting.Message("BR43"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Rethrowing makes the caller's Catch run too; the Finally still disconnects first.
            Throw ex
        Finally
            If sConnection IsNot Nothing Then
                sConnection.Disconnect()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs an incremental restore from one backup folder. Its subfolders are sorted, the full
    ''' backup is restored first, and then every increment dated on or before the chosen one is
    ''' applied. Later increments are skipped.
    ''' </summary>
    Private Function restoreincdocs(ByVal path As String) As Boolean
        Try
            ' ParseExact with a fixed culture keeps the month abbreviation in the MMM pattern the
            ' same on any system locale.
            Dim provider As IFormatProvider = New CultureInfo("en-GB", True)
            selected_incpath_date = DateTime.ParseExact(incdate, "dd-MMM-yyyy HH.mm", provider)
            Dim dirinfo() As DirectoryInfo
            Dim dileft As New DirectoryInfo(path)
            dirinfo = dileft.GetDirectories
            Array.Sort(dirinfo, New Comparison(Of DirectoryInfo)(AddressOf compareRestoreFolders))
            ' Folders are applied with the full backup first and increments in date order.
            ' The full backup and earlier increments must come before the selected one,
            ' because only the selected one is restored with recovery.
            For i As Int16 = 0 To dirinfo.Length - 1 Step 1
                ' The full folder makes the safepoint and restores both documents and database
                ' before any increment is applied.
                If dirinfo(i).Name = "Full" Then
                    source_docs = path & "\" & fullFoldername & "\" & documentFolderName
                    source_Db = path & "\" & fullFoldername & "\" & databaseFolderName
                    If Not createsafepoint(True) Then
                        Return False
                    End If
                    Dim backuplocation As String = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\" & "Docs", String)
                    If Module_AdvSetting.copyDirectory(source_docs, backuplocation) Then
                        Return False
                    End If
                    fulldbrestore(source_Db)
                Else
                    Dim folderdate As String
                    folderdate = dirinfo(i).Name
                    folderdate = folderdate.Substring("Increment backup".Length + 1)
                    all_folder_date = DateTime.ParseExact(folderdate, "dd-MMM-yyyy HH.mm", provider)
                    ' Increments dated after the chosen one are skipped; equal dates include the
                    ' chosen increment itself.
                    If DateTime.Compare(selected_incpath_date, all_folder_date) >= 0 Then
                        ' Must be set before restore_all_incdoc, which uses its length to find
                        ' each file's path relative to this folder.
                        restore_static_path = dirinfo(i).FullName & "\" & documentFolderName & "\"
                        restore_all_incdoc(dirinfo(i).FullName & "\" & documentFolderName & "\")
                        restore_all_db(dirinfo(i).FullName)
                    End If

                End If
            Next i
            deletesafepoint()
            Return True
        Catch ex As Exception
            If Not exception_flag Then
                exception_flag = True
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
                ' Error numbers 5 or 57 select the BR42 message; any other error shows BR44.
                If Err.Number = 5 Or Err.Number = 57 Then
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR42"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sorts the full-backup folder before all others, and the rest by the date after the
    ''' 17-character prefix. A folder name without that prefix and date makes Substring or
    ''' ParseExact throw, which ends the sort.
    ''' </summary>
    Private Function compareRestoreFolders(ByVal a As DirectoryInfo, ByVal b As DirectoryInfo) As Integer
        If a.Name = b.Name Then Return 0
        If a.Name = "Full" Then Return -1
        If b.Name = "Full" Then Return 1
        Dim provider As IFormatProvider = New CultureInfo("en-GB", True)
        Dim adate As DateTime = DateTime.ParseExact(a.Name.Substring("Increment backup".Length + 1), "dd-MMM-yyyy HH.mm", provider)
        Dim bdate As DateTime = DateTime.ParseExact(b.Name.Substring("Increment backup".Length + 1), "dd-MMM-yyyy HH.mm", provider)
        Return DateTime.Compare(adate, bdate)
    End Function
    ''' <summary>
    ''' Recursively copies an increment's documents into the live documents folder, keeping the
    ''' relative layout. A target folder is created only when its source folder has files.
    ''' </summary>
    Public Sub restore_all_incdoc(ByVal path1 As String)
        Try
            Dim di As New IO.DirectoryInfo(path1)
            Dim subfolder As IO.DirectoryInfo() = di.GetDirectories()
            Dim aryFi As IO.FileInfo() = di.GetFiles
            For j As Int16 = 0 To aryFi.Length - 1 Step 1
                ' Example: if restore_static_path is 10 characters ending in a backslash,
                ' LastIndexOf gives 9, and Remove(0, 10) on path1 leaves the subfolder path below
                ' it; for the top-level call it leaves an empty string.
                If (Not System.IO.Directory.Exists(strDocsLocation & "\" & documentFolderName & "\" & path1.Remove(0, restore_static_path.LastIndexOf("\") + 1))) Then
                    System.IO.Directory.CreateDirectory(strDocsLocation & "\" & documentFolderName & "\" & path1.Remove(0, restore_static_path.LastIndexOf("\") + 1))
                End If
                ' Sets the source file's attributes to Normal before the copy, and CopyFile
                ' overwrites an existing target because its last argument is True.
                aryFi(j).Attributes = FileAttributes.Normal
                My.Computer.FileSystem.CopyFile(aryFi(j).FullName, strDocsLocation & "\" & documentFolderName & "\" & path1.Remove(0, restore_static_path.LastIndexOf("\") + 1) & "\" & aryFi(j).Name, True)
            Next
            ' Subfolders are handled after the files of the current folder, each through a
            ' recursive call.
            For i As Int16 = 0 To subfolder.Length - 1 Step 1
                restore_all_incdoc(subfolder(i).FullName)
            Next
        Catch ex As Exception
            If Not exception_flag Then
                exception_flag = True
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
                If Err.Number = 5 Or Err.Number = 57 Then
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR42"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(Module_AdvSetting.Message("BR44"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
            ' Rethrown so restoreincdocs stops applying later increments.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Applies one increment's database backup from its database folder, using the first file found
    ''' there.
    ''' </summary>
    Private Sub restore_all_db(ByVal dirname As String)


        Dim sConnect As New SqlConnection("Data Source=" & sqlInstanceName & ";Integrated Security=True")
        Dim sConnection As New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(sConnect.ConnectionString))
        Dim sserver As Server
        Try
            sserver = New Server(sConnection)
            Dim di As New IO.DirectoryInfo(dirname & "\" & databaseFolderName & "\")
            Dim aryFi As IO.FileInfo() = di.GetFiles
            Dim rs1 As New Restore
            Dim rd1 As BackupDeviceItem

            rd1 = New BackupDeviceItem(aryFi(0).FullName, DeviceType.File)
            ' Only the chosen increment, whose date equals all_folder_date, is restored with
            ' recovery; earlier ones stay in NoRecovery so the next increment can still be
            ' applied.
            If DateTime.Compare(selected_incpath_date, all_folder_date) = 0 Then
                rs1.NoRecovery = False
            Else
                rs1.NoRecovery = True
            End If
            rs1.Devices.Add(rd1)
            rs1.Database = dbName
            rs1.SqlRestore(sserver)
            rs1.Devices.Remove(rd1)
        Catch ex As Exception
            ' On failure the partly restored database is dropped; errors from the drop, including
            ' a server that was never created, are ignored.
            Try
                sserver.KillDatabase(dbName)
            Catch exp As Exception

            End Try
            If Not exception_flag Then
                exception_flag = True
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
                XtraMessageBox.Show(Module_AdvSetting.Message("BR43"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Throw ex

        Finally
            ' The connection is closed whether the restore succeeded or threw.
            sConnection.Disconnect()
        End Try
    End Sub

#End Region

End Class
