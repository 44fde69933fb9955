' Runs one scheduled backup of a document folder tree and its SQL Server database, picked by the
' first command-line argument. "\F" makes a new full set, and "\I" adds an incremental set under
' the last full one, or a full set while the registry flag reads "manual". main keeps its settings
' and the state between runs in one HKLM registry key: the target folder, the last full set's path
' and the timestamp that incremental copies compare against. main builds the folders, calls
' backupdb1 for the database and copyDirectory or backupdocs1 for the files, saves the new state,
' then queues a status email through SendEmailAlert4Backup. Failures are logged with texts that
' Message looks up, and the shared flags blnCopyRepException and exception_flag carry failure
' state between the recursive copiers and main.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports Microsoft.Win32
Imports GalbeRio
Module main_module
    Dim blnShowError As Boolean = False
    Public blnSQLhandleByUS As Boolean
    Public DBName As String
    Public sqlInstanceName As String
    Public SApwd As String
    ''' <summary>
    ''' This initializer runs when the module is first initialized, outside main's Try blocks, so an
    ''' error reading this registry value is not caught by main's handlers.
    ''' </summary>
    Dim strDocsLocation As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\" & "Docs"
    Dim strBackupType As String
    Dim strBackupLocation As String
    Dim strBackupFileName As String
    Dim strBackupSubDirectory As String
    Dim strIncrementName As String
    Dim sw As StreamWriter
    Dim sr As StreamReader
    Dim dtBackupDate As DateTime
    Dim strBackupSet As String
    Dim docsIndexer As ServiceProcess.ServiceController
    Dim docsGuard As ServiceProcess.ServiceController
    Dim strDBVersion As String
    Public strDVTitle As String = "Docsvault SB"
    Public strDVTitleLong As String = "Docsvault Professional"
    Public xmlMessage As New Xml.XmlDocument
    Dim full_path As String
    Dim full_path_temp As String
    Dim get_full_path As String
    Dim incremental_folderpath As String
    Dim lastincremental_folderpath As String
    Dim check_creationtime As DateTime
    Dim databasebackupflag As String
    Dim constr As String
    Dim dtLastBackupDate As DateTime = Nothing
    Dim show_error As Boolean = False
    ''' <summary>
    ''' One SMO Backup object serves every backupdb1 call; each call adds its own device, runs the
    ''' backup and removes the device again before the next use.
    ''' </summary>
    Dim bk As New Microsoft.SqlServer.Management.Smo.Backup()
    Dim full_lastbackupdate As DateTime = Nothing
    Dim lastincremental_backupdate As DateTime = Nothing
    ''' <summary>
    ''' Folder and file names get a Format(Now, "dd-MMM-yyyy HH.mm") stamp, which resolves only to
    ''' the minute, so two runs in the same minute build the same folder name.
    ''' </summary>
    Dim mainFolderName As String = "Melranex backup "
    Dim incrementMainfoldername As String = "Increment backup "
    Public blnCopyRepException As Boolean
    Dim fullFoldername As String = "Full"
    Dim documentFolderName As String = "Docs"
    Dim databaseFolderName As String = "DB"
    Dim diffbackupfilename As String = "Differential Backup "
    Dim fullbackupfilename As String = "Full Backup "
    ''' <summary>
    ''' Set once a failure message has been logged, so that outer handlers skip logging BR40 a
    ''' second time.
    ''' </summary>
    Dim exception_flag As Boolean = False
    Sub main(ByVal args() As String)
        Try
            ' Must come first, because Message, which every error path below calls, reads from
            ' this document.
            xmlMessage.Load(New StreamReader([Assembly].GetExecutingAssembly.GetManifestResourceStream(GetType(main_module), "Message.xml")))

            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            ' Only the host part before the first backslash is compared, ignoring case: instance
            ' "SERVER1\SQLEXPRESS" on host "server1" matches, and a name with no backslash is
            ' compared whole.
            If Dns.GetHostName.ToString.ToUpper = sqlInstanceName.Split("\")(0).ToString.ToUpper Then
                blnSQLhandleByUS = True
            Else
                blnSQLhandleByUS = False
                ' This exit happens before constr is built, so no status email can be queued for
                ' it.
                WriteLogServer("Since you specified your own database server. Docsvault will not be able to backup your data.")
                Exit Sub
            End If
            DBName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
            ' constr is shared with SendEmailAlert4Backup and copyDirectory, so they need main to
            ' have reached this line.
            constr = String.Concat("Data Source=", sqlInstanceName, ";Initial Catalog=", DBName, ";connect timeout=0;Integrated Security=True")
            docsIndexer = New ServiceProcess.ServiceController("MelranexOCRPro")

            Dim strBackupLoc As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Full_backuplocation")
            ' Read once at startup; under "\I" it decides between a fresh full set and an
            ' increment.
            Dim strscheckflag As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("backupflag")

            strBackupLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
            strBackupFileName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupFileName")

            ' Any argument other than "\F" or "\I" matches neither branch and ends the run without
            ' an email, and a missing argument raises an error that the outer Catch handles.
            If args(0) = "\F" Then
                Dim strHardDisk As String
                ' The free-space check runs only for drive paths: Substring(0, 2) turns
                ' "D:\Backups" into "D:" for the WMI disk query, and UNC shares are not checked.
                If strBackupLocation.StartsWith("\\") = False Then
                    strHardDisk = strBackupLocation.Substring(0, 2)
                    Dim dsk As Object = New Management.ManagementObject("win32_logicaldisk.deviceid='" + strHardDisk + "'")
                    dsk.Get()
                    If CLng(CULng(dsk("FreeSpace")).ToString) < backupsize() Then
                        SendEmailAlert4Backup(False)
                        WriteLogServer("Backup could not be started due to lack of free space available on the specified backup location.")
                        Exit Sub
                    End If
                End If
                strBackupType = "Full"
                ' The separator is added only when needed: "D:\Backups" and "D:\Backups\" both
                ' give a set folder directly under D:\Backups.
                If strBackupLocation.StartsWith("\\") Then
                    full_path = strBackupLocation & "\" & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                ElseIf strBackupLocation.EndsWith("\") Then
                    full_path = strBackupLocation & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                Else
                    full_path = strBackupLocation & "\" & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                End If

                ' CreateDirectory also creates every missing parent, so these two calls build the
                ' set folder, its Full folder and both leaves.
                Directory.CreateDirectory(String.Concat(full_path, "\", fullFoldername, "\", documentFolderName))
                Directory.CreateDirectory(String.Concat(full_path, "\", fullFoldername, "\", databaseFolderName))
                full_path_temp = full_path & "\" & fullFoldername
                ' The Full folder's creation time becomes the baseline that the next increment
                ' compares file times against.
                full_lastbackupdate = Directory.GetCreationTime(full_path_temp)
                ' For "Full", backupdb1 writes under the module's full_path rather than its
                ' argument, so full_path must already be set here.
                backupdb1(full_path, "Full")
                ' Cleared before copying, because copyDirectory returns at once while this flag is
                ' True.
                blnCopyRepException = False
                ' copyDirectory returns True on failure, which fails the run like any other error.
                If copyDirectory(strDocsLocation, String.Concat(full_path, "\", fullFoldername, "\", documentFolderName)) Then
                    Throw New IOException("Backup Failed")
                Else
                    WriteLogServer("Backup completed successfully.")
                End If
                ' State is saved only after the database backup and the file copy have both
                ' succeeded; "sch" makes the next "\I" run an increment of this set.
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "sch")
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("scheduleBackupLocation", full_path)
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("incrementalPathlocation", full_path_temp)
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("incrementalCreatedate", full_lastbackupdate)
                exception_flag = False
                SendEmailAlert4Backup(True)
                Exit Sub
            ElseIf args(0) = "\I" Then
                strBackupType = "Incremental"
                Try
                    If strscheckflag = "manual" Then
                        If strBackupLocation.StartsWith("\\") Then
                            full_path = strBackupLocation & "\" & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                        ElseIf strBackupLocation.EndsWith("\") Then
                            full_path = strBackupLocation & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                        Else
                            full_path = strBackupLocation & "\" & mainFolderName & Format(Now, "dd-MMM-yyyy HH.mm")
                        End If

                        Directory.CreateDirectory(String.Concat(full_path, "\", fullFoldername, "\", documentFolderName))
                        Directory.CreateDirectory(String.Concat(full_path, "\", fullFoldername, "\", databaseFolderName))
                        full_path_temp = full_path & "\" & fullFoldername
                        full_lastbackupdate = Directory.GetCreationTime(full_path_temp)
                        backupdb1(full_path, "Full")
                        blnCopyRepException = False
                        If copyDirectory(strDocsLocation, String.Concat(full_path, "\", fullFoldername, "\", documentFolderName)) Then
                            Throw New IOException("Backup Failed")
                        Else
                            WriteLogServer("Backup completed successfully.")
                        End If
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("backupflag", "sch")
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("scheduleBackupLocation", full_path)
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("incrementalPathlocation", full_path_temp)
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("incrementalCreatedate", full_lastbackupdate)
                        exception_flag = False
                    Else
                        ' An increment folder is nested inside the last full set recorded in the
                        ' registry.
                        get_full_path = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("scheduleBackupLocation")
                        incremental_folderpath = get_full_path & "\" & incrementMainfoldername & Format(Now, "dd-MMM-yyyy HH.mm")
                        Directory.CreateDirectory(incremental_folderpath + "\" + documentFolderName)
                        ' backupdocs1 filters files by check_creationtime, so it must be loaded
                        ' before that call.
                        check_creationtime = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("incrementalCreatedate")
                        ' With "Diff", backupdb1 creates a DB folder inside the increment and
                        ' takes an SMO differential backup against the database's last full
                        ' backup.
                        backupdb1(incremental_folderpath, "Diff")
                        blnCopyRepException = False
                        ' backupdocs1 rethrows its errors, so a failed copy normally arrives at
                        ' the Catch below, which deletes this increment folder.
                        If backupdocs1(strDocsLocation) Then
                            WriteLogServer("Backup Failed while copying scheduler files")
                        Else
                            WriteLogServer("Backup completed successfully.")
                        End If
                        ' The new increment's creation time replaces the baseline, so each
                        ' increment copies only what changed since the one before it.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("lastIncrementalfolderpath", incremental_folderpath)
                        lastincremental_folderpath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("lastIncrementalfolderpath")
                        lastincremental_backupdate = Directory.GetCreationTime(lastincremental_folderpath)
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("incrementalCreatedate", lastincremental_backupdate)
                        exception_flag = False
                    End If
                    SendEmailAlert4Backup(True)
                Catch ex As Exception
                    WriteLogServer(ex.ToString)
                    ' An external show_error switch decides whether the error is also shown in a
                    ' message box.
                    If GalbeRio.ModMain.show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                    Dim strsc_checkflag As String
                    strsc_checkflag = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("backupflag")
                    ' The folder deleted on failure depends on the backupflag value as it stands
                    ' in the registry at this point: "manual" still means the full set this run
                    ' began.
                    If strsc_checkflag = "manual" Then
                        Directory.Delete(full_path, True)
                    Else
                        ' Only the failed increment is removed, so the full set and earlier
                        ' increments stay in place.
                        Directory.Delete(incremental_folderpath, True)
                    End If
                    ' Skipped when a more specific message was already logged by backupdb1 or
                    ' backupdocs1.
                    If Not exception_flag Then
                        WriteLogServer(Message("BR40"))
                    End If

                    SendEmailAlert4Backup(False)
                End Try

            End If
        Catch ex As Exception
            ' Errors from "\F" runs, the free-space check and setup land here; unlike the "\I"
            ' handler, this one deletes no folders.
            WriteLogServer(ex.ToString)
            If blnShowError = True Then
                MessageBox.Show(ex.ToString)
            End If
            If Not exception_flag Then
                WriteLogServer(Message("BR40"))
            End If

            SendEmailAlert4Backup(False)
        End Try
    End Sub
    ''' <summary>
    ''' Copies Src into Dst recursively, overwriting existing files, and returns True on failure.
    ''' The result comes from the shared blnCopyRepException, so once any level fails, every pending
    ''' level returns early and the top call returns True.
    ''' </summary>
    Public Function copyDirectory(ByVal Src As String, ByVal Dst As String) As Boolean
        Dim entry As String
        Try
            If blnCopyRepException Then Return blnCopyRepException

            ' Names are later added by plain concatenation, so Dst must end in a separator:
            ' "X:\Out" plus "a.txt" would give "X:\Outa.txt".
            If Not Dst.EndsWith(System.IO.Path.DirectorySeparatorChar) Then Dst += System.IO.Path.DirectorySeparatorChar

            'If dst folder(Destination folder) Not Exist create it
            If Not IO.Directory.Exists(Dst) Then IO.Directory.CreateDirectory(Dst)

            'get the file contents of directory to copy
            Dim fileList As String() = System.IO.Directory.GetFileSystemEntries(Src)

            'Loop through the file list array...
            For Each entry In fileList
                'Check each file item for directory...
                'By calling Directory.Exists(file) method.. 
                'As method accepts only directory... as a string parameter..
                If Directory.Exists(entry) Then
                    'If item is a directory Call function recursively..
                    'This is reason for making this function recursive..
                    'To iterate through the all nested file and folder..

                    copyDirectory(entry, Dst & Path.GetFileName(entry))
                Else
                    'Else if the item is not a directory.. then it is must be a file...
                    'So, copy it to the destination directory..
                    If File.Exists(Dst & Path.GetFileName(entry)) Then
                        ' File.Copy with overwrite fails on a read-only target, so the existing
                        ' copy's attributes are reset first.
                        File.SetAttributes(Dst & Path.GetFileName(entry), FileAttributes.Normal)
                    End If
                    System.IO.File.Copy(entry, Dst & Path.GetFileName(entry), True)
                End If
                ' Checked after each entry, so a failure inside a nested call also stops the
                ' remaining siblings at every level above it.
                If blnCopyRepException Then Return blnCopyRepException
            Next

        Catch ex As Exception
            Dim str As String
            ' The failing entry's last path part is looked up through the database function
            ' ABSOLUTENAMEPATH to get a readable name for the log.
            str = entry.Substring(entry.LastIndexOf("\") + 1)
            Dim strfile As String
            Try
                Dim sdbop As New DBOperation.clsSQLDBOperation(constr)
                ' Single quotes are doubled so the name stays one SQL string literal.
                strfile = sdbop.cmdExecuteScalar("SELECT  dbo.ABSOLUTENAMEPATH('" & str.ToString.Replace("'", "''") & "','X')", False)
                sdbop.closeConnection()
            Catch ex1 As Exception
            End Try
            ' A failed name lookup is ignored above, so the error is still logged, just without
            ' the name.
            WriteLogServer("File is - " & strfile & ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
            blnCopyRepException = True
        Finally
            copyDirectory = blnCopyRepException
        End Try

    End Function
#Region "Backup"

    ''' <summary>
    ''' Queues a status email in the database's alert queue rather than sending it. Nothing is
    ''' queued unless setting SCHDBKP has TAGVAL "True"; failures are then always reported and
    ''' successes only when its TAGPARAM is "False".
    ''' </summary>
    Private Sub SendEmailAlert4Backup(ByVal blnSuccess As Boolean)
        Dim sdbop As DBOperation.clsSQLDBOperation
        Try
            sdbop = New DBOperation.clsSQLDBOperation(constr)
            If sdbop.cmdExecuteScalar("Select TAGVAL from serversettings where tagname='SCHDBKP'", False) = "True" Then
                ' And binds tighter than OrElse, so this reads (TAGPARAM = "False" And success)
                ' OrElse failure: a success with TAGPARAM "True" queues nothing.
                If sdbop.cmdExecuteScalar("Select TAGPARAM from serversettings where tagname='SCHDBKP'", False) = "False" And blnSuccess = True OrElse blnSuccess = False Then
                    Dim objnc As New ArrayList
                    Dim ojvals As New ArrayList
                    Dim strBody As String

                    'Email body code
                    strBody = "<table width=100% cellspacing=0 border=0 align=Left style=""font-family: verdana; font-size: 90%;color: black"">"
                    strBody = strBody & "<tr><td align=left>"
                    strBody = strBody & "Docsvault Administrator,"
                    If blnSuccess = True Then
                        strBody = strBody & "<BR> </BR><BR> </BR>The scheduled backup of Docsvault repository has completed successfully."
                    Else
                        strBody = strBody & "<BR> </BR><BR> </BR>The scheduled backup of Docsvault repository has failed. Please check the log file located at %AllUsersProfile%\Docsvault for further error information."
                    End If
                    strBody = strBody & "<BR> </BR><BR> </BR>Backup Type: " & strBackupType
                    ' The 24-hour time here has no leading zero on the hour, unlike the folder
                    ' stamps.
                    strBody = strBody & "<BR> </BR>Date & Time: " & Format(Now, "MM-dd-yyyy H:mm:ss")
                    strBody = strBody & "<BR></BR><BR></BR><table width=100% cellspacing=0 border=0 align=Left style=""font-family: verdana; font-size: 90%;color: black"">" & _
                    "<tr bgcolor=#dddddd><td align=left>You are getting this email because you have set automated email alerts for backup status " & _
                    "within Docsvault. If you wish to stop or edit this automated alert go to the 'Email Alerts' section under the " & _
                    "'Alerts' node in Docsvault Server Manager.</td></tr></table></td></tr></table>"

                    ' objnc holds parameter names and ojvals their values at matching positions,
                    ' so each pair must be added together and in the same order.
                    objnc.Add("EMAILALERTID")
                    ojvals.Add("SCHDBKP")

                    objnc.Add("EMAILFROM")
                    Dim FRm As String = sdbop.cmdExecuteScalar("Select TAGVAL from serversettings where tagname='SENDEREMAIL'", False)
                    ojvals.Add(FRm)

                    objnc.Add("EMAILTO")
                    Dim strTo As String = sdbop.cmdExecuteScalar("Select TAGVAL from serversettings where tagname='EMAILTO'", False)
                    ojvals.Add(strTo)


                    objnc.Add("EMAILCC")
                    ' DBNull passes a SQL NULL, so no copy recipients are set.
                    ojvals.Add(DBNull.Value)

                    objnc.Add("EMAILBCC")
                    ojvals.Add(DBNull.Value)

                    objnc.Add("EMAILSUBJECT")
                    ojvals.Add("Alert for Scheduled backup in Docsvault")

                    objnc.Add("EMAILBODY")
                    ojvals.Add(strBody)

                    sdbop.storeProcedureNonQuery("ADDEMAILALERTQUEUE", objnc, ojvals)


                End If
            End If
        Catch ex As Exception
            ' A mail that cannot be queued is only logged: the backup it reports on stands as
            ' it is, and the caller does not take this error for a failed backup.
            WriteLogServer(ex.ToString)
            If blnShowError = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

            ' Runs on every path, including when no mail was queued.
            sdbop.closeConnection()
        End Try
    End Sub
    ''' <summary>
    ''' Copies, from the tree under dirname1, each file created or written at or after
    ''' check_creationtime into incremental_folderpath, keeping its path relative to the parent of
    ''' strDocsLocation. Errors are logged, flagged and rethrown to the caller.
    ''' </summary>
    Private Function backupdocs1(ByVal dirname1 As String) As Boolean
        Dim dir As DirectoryInfo
        Try
            dir = New DirectoryInfo(dirname1)
            If blnCopyRepException Then Return blnCopyRepException
            Dim dirinfo As DirectoryInfo() = dir.GetDirectories
            Dim fileinfo As FileInfo() = dir.GetFiles
            Dim i As Int16
            For i = 0 To fileinfo.Length - 1
                ' OrElse takes both new files and files changed since the baseline.
                If (fileinfo(i).CreationTime >= check_creationtime) OrElse (fileinfo(i).LastWriteTime >= check_creationtime) Then
                    ' With strDocsLocation "C:\Data\Docs" the cut is at index 8, so
                    ' "C:\Data\Docs\A\B" maps to "Docs\A\B" inside the increment; folders are
                    ' created only when a file in them qualifies.
                    If Directory.Exists(incremental_folderpath & "\" & dirname1.Remove(0, strDocsLocation.LastIndexOf("\") + 1)) = False Then
                        Directory.CreateDirectory(incremental_folderpath & "\" & dirname1.Remove(0, strDocsLocation.LastIndexOf("\") + 1))

                    End If
                    My.Computer.FileSystem.CopyFile(fileinfo(i).FullName, incremental_folderpath & "\" & dirname1.Remove(0, strDocsLocation.LastIndexOf("\") + 1) & "\" & fileinfo(i).Name, True)
                    If blnCopyRepException Then Return blnCopyRepException

                End If
            Next
            Dim i1 As Int16
            For i1 = 0 To dirinfo.Length - 1
                ' Subfolders are walked after this folder's files, and their errors propagate up
                ' through this call's handler.
                backupdocs1(dirinfo(i1).FullName)
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If blnShowError Then
                MessageBox.Show(ex.ToString)
            End If
            ' Only the first failure picks a message, BR39 for too-long paths and BR41 otherwise,
            ' and sets the shared copy flag.
            If Not exception_flag Then
                If TypeOf ex Is PathTooLongException Then
                    WriteLogServer(Message("BR39"))
                    exception_flag = True
                Else
                    WriteLogServer(Message("BR41"))
                    exception_flag = True
                End If

                blnCopyRepException = True
            End If
            ' Rethrown so that main's handler deletes the partial increment and queues the failure
            ' email.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Backs up the whole database through SMO over a Windows-authenticated connection. "Full"
    ''' writes a .bak under full_path\Full\DB, "Diff" writes a differential .bak under dirname\DB,
    ''' and any other flag does nothing.
    ''' </summary>
    Private Sub backupdb1(ByVal dirname As String, ByVal flag As String)
        Try
            Dim Server As Microsoft.SqlServer.Management.Smo.Server
            Dim db As Microsoft.SqlServer.Management.Smo.Database
            Dim cnn1 As New Microsoft.Data.SqlClient.SqlConnection("Data Source=" & sqlInstanceName & ";Initial Catalog=" & DBName & ";Integrated Security=True;Connect Timeout=0")
            Dim sdbm As New Microsoft.SqlServer.Management.Common.ServerConnection(cnn1)

            Server = New Microsoft.SqlServer.Management.Smo.Server(sdbm)

            db = Server.Databases(DBName)
            Dim recoverymodel As Integer
            recoverymodel = db.DatabaseOptions.RecoveryModel
            bk.Action = Microsoft.SqlServer.Management.Smo.BackupActionType.Database
            bk.Database = DBName

            If flag = "Full" Then
                Dim bdi As Microsoft.SqlServer.Management.Smo.BackupDeviceItem
                Dim backupFilePath As String = String.Concat(full_path, "\", fullFoldername, "\", databaseFolderName, "\", fullbackupfilename, Format(Now, "dd-MMM-yyyy HH.mm"), ".bak")
                bdi = New Microsoft.SqlServer.Management.Smo.BackupDeviceItem(backupFilePath, Microsoft.SqlServer.Management.Smo.DeviceType.File)
                bk.Devices.Add(bdi)
                ' Incremental = False gives a full database backup, which later differential
                ' backups are based on.
                bk.Incremental = False
                bk.SqlBackup(Server)
                bk.Devices.Remove(bdi)


            ElseIf flag = "Diff" Then
                Directory.CreateDirectory(String.Concat(dirname, "\", databaseFolderName))
                Dim bdi1 As Microsoft.SqlServer.Management.Smo.BackupDeviceItem
                Dim diffbackupFilePath As String = String.Concat(dirname, "\", databaseFolderName, "\", diffbackupfilename, Format(Now, "dd-MMM-yyyy HH.mm"), ".bak")
                bdi1 = New Microsoft.SqlServer.Management.Smo.BackupDeviceItem(diffbackupFilePath, Microsoft.SqlServer.Management.Smo.DeviceType.File)
                bk.Devices.Add(bdi1)
                ' Incremental = True makes SMO take a differential backup, holding changes since
                ' the last full database backup.
                bk.Incremental = True
                bk.SqlBackup(Server)
                bk.Devices.Remove(bdi1)
            End If


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If blnShowError Then
                MessageBox.Show(ex.ToString)
            End If
            ' BR40 is logged once per run; the error is then rethrown so main's handlers remove
            ' the partial set.
            If Not exception_flag Then
                WriteLogServer(Message("BR40"))
                exception_flag = True
            End If
            Throw ex
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Returns the text of the first element named tag in the loaded message document; when no
    ''' element has that name, the error is logged and the function returns Nothing.
    ''' </summary>
    Public Function Message(ByVal tag As String) As String
        Try
            Dim nl As Xml.XmlNodeList = xmlMessage.GetElementsByTagName(tag)
            Message = nl.Item(0).InnerText
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes a folder depth-first: subfolders first, then files with their attributes reset, then
    ''' the folder itself, which Directory.Delete without recursion accepts only once it is empty.
    ''' Errors are logged and swallowed, so a failure can leave the folder partly deleted.
    ''' </summary>
    Public Sub DeleteFolder(ByVal dirName As String)
        Dim dirToDel As DirectoryInfo
        Dim dirInfo As DirectoryInfo()
        Dim fileInfo As FileInfo()
        Dim i As Int16
        Dim blnRoot As Boolean
        Try
            dirToDel = New DirectoryInfo(dirName)
            blnRoot = False
            dirInfo = dirToDel.GetDirectories
            For i = 0 To dirInfo.Length - 1
                DeleteFolder(dirInfo(i).FullName)
            Next
            fileInfo = dirToDel.GetFiles
            For i = 0 To fileInfo.Length - 1
                fileInfo(i).Attributes = FileAttributes.Normal
                File.Delete(fileInfo(i).FullName)
            Next
            dirToDel.Attributes = FileAttributes.Normal
            Directory.Delete(dirName)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If blnShowError = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds up the sizes of strDocsLocation and of the Docs and DB folders under its parent
    ''' directory. Errors are rethrown, so in main they end the run through the outer handler.
    ''' </summary>
    Private Function backupsize() As Long
        Dim Size As Long
        Try
            Size = GetFolderSize(strDocsLocation)
            Size = Size + GetFolderSize(Path.GetDirectoryName(strDocsLocation) & "\Docs")
            Size = Size + GetFolderSize(Path.GetDirectoryName(strDocsLocation) & "\DB")
            backupsize = Size

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Sums file sizes in a tree, using Static variables shared across the recursion. The first
    ''' call records its path as the root and resets the total, nested calls only add to it and
    ''' return 0, and the root call returns the sum and clears the root. For example, a root holding
    ''' a 10-byte file and a subfolder holding a 5-byte file returns 15.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath) As Long
        Dim f As IO.DirectoryInfo
        Static Size As Long
        Static rootFolderPath As String

        If rootFolderPath = "" Then
            Size = 0
            rootFolderPath = FolderPath
        End If
        f = New IO.DirectoryInfo(FolderPath)
        Dim dr As IO.DirectoryInfo() = f.GetDirectories
        Dim dl As IO.FileInfo() = f.GetFiles
        Dim i As Int16
        For i = 0 To dl.Length - 1
            Size = Size + dl(i).Length
        Next
        For i = 0 To dr.Length - 1
            GetFolderSize(dr(i).FullName)
        Next
        ' Clearing the root lets the next top-level call, such as the next one in backupsize,
        ' start again from 0.
        If FolderPath = rootFolderPath Then
            rootFolderPath = ""
            Return Size
        End If
    End Function

#Region "Stop Start Indexing Servcie"
    ''' <summary>
    ''' The guard service is stopped before the indexer and started after it; each wait lasts a
    ''' minute at most.
    ''' </summary>
    Private Sub stop_indexing()
        ' Refresh is called before each Status check so the status is current rather than cached;
        ' a timed-out wait raises an error that is only logged.
        Try
            docsGuard.Refresh()
            If docsGuard.Status = ServiceProcess.ServiceControllerStatus.Running Then
                docsGuard.Stop()
                docsGuard.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Running Then
                docsIndexer.Stop()
                docsIndexer.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only services in the Stopped state are started; services that are paused or still changing
    ''' state are left as they are.
    ''' </summary>
    Private Sub start_indexing()
        Try
            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                docsIndexer.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
            docsGuard.Refresh()

            If docsGuard.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                docsGuard.Start()
                docsGuard.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Decryption"
    ''' <summary>
    ''' Decrypts Base64 text with Rijndael in CBC mode. The key is derived from passPhrase with
    ''' PasswordDeriveBytes using the salt, hash name and iteration count, and keySize is in bits,
    ''' so 256 yields a 32-byte key. On any error it logs and returns Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            ' The IV is the ASCII bytes of initVector, so its length must match the cipher's block
            ' size or CreateDecryptor fails.
            initVectorBytes = Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Text.Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As New System.Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged()

            symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC

            Dim decryptor As System.Security.Cryptography.ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As New System.IO.MemoryStream(cipherTextBytes)

            Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memoryStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so this gives Length + 1 bytes; padded plaintext is
            ' never longer than its ciphertext, so the buffer is large enough.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            ' Only the decryptedByteCount bytes actually read are decoded as UTF-8, so the spare
            ' buffer bytes never reach the string.
            plainText = Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            Decrypt = plainText
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Module
